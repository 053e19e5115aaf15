Namespace SentConceptoVehiculo
''' <summary>
''' The kinds of vehicle that a motel stay records (VEHICULOCAJA), of the ConceptoVehiculos screen.
''' </summary>
Public Class ConceptoVehiculo
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("VEHICULOCAJA", "VEHICULOCAJA", "Concepto Vehiculo")
    End Sub
End Class
End Namespace
