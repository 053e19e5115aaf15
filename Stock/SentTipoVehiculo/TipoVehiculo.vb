Namespace SentTipoVehiculo
''' <summary>
''' The vehicle types (TIPOVEHICULO) of the TipoVehiculo screen.
''' </summary>
Public Class TipoVehiculo
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("TIPOVEHICULO", "TIPOVEHICULO", "Tipo de Vehiculo")
    End Sub
End Class
End Namespace
