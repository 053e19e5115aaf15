Namespace SentDias
''' <summary>
''' The days (DIAS) of the Dias screen, which room rates and overnight hours are set by. A day's
''' NUMDIA is its number in the week, Sunday 1 to Saturday 7.
''' </summary>
Public Class Dias
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("DIAS", "DIA", "Dias")
    End Sub
End Class
End Namespace
