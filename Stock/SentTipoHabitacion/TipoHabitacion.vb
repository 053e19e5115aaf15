Namespace SentTipoHabitacion
''' <summary>
''' The room types of the motel (TIPOHABITACION) of the TipoHabitacion screen; ACTIVO is 1 for a
''' type in use.
''' </summary>
Public Class TipoHabitacion
    Inherits SentTablas.TablaConValor

    Public Sub New()
        MyBase.New("TIPOHABITACION", "TIPOHABITACION", "Tipo de Habitacion", "ACTIVO")
    End Sub
End Class
End Namespace
