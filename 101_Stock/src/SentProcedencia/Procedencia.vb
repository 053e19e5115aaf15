Namespace SentProcedencia
''' <summary>
''' The origins of the Procedencia screen.
''' </summary>
Public Class Procedencia
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("PROCEDENCIA", "CODPROCEDENCIA", "NUMPROCEDENCIA", "DESPROCEDENCIA", "Procedencia")
    End Sub
End Class
End Namespace
