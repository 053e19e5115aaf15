Namespace SentMarcas
''' <summary>
''' The brands (MARCAS) of the Marcas screen.
''' </summary>
Public Class Marcas
    Inherits SentTablas.TablaDatos

    Public Sub New()
        MyBase.New("MARCAS", "MARCAS", "Marcas")
    End Sub
End Class
End Namespace
