Namespace SentMarcas
''' <summary>
''' The brands of the Marcas screen.
''' </summary>
Public Class Marcas
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("MARCAS", "CODMARCAS", "NUMMARCAS", "DESMARCAS", "Marcas")
    End Sub
End Class
End Namespace
