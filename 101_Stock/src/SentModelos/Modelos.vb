Namespace SentModelos
''' <summary>
''' The models of the Modelos screen.
''' </summary>
Public Class Modelos
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("MODELOS", "CODMODELOS", "NUMMODELOS", "DESMODELOS", "Modelos")
    End Sub
End Class
End Namespace
