Namespace SentColorVehiculos
''' <summary>
''' The vehicle colours (COLORVEHICULO) of the ColorVehiculos screen.
''' </summary>
Public Class ColorVehiculos
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("COLORVEHICULO", "COLORVEHICULO", "Color de Vehiculos")
    End Sub
End Class
End Namespace
