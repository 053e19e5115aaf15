Namespace stock
Partial Public Class VehiculosCOPIA

    ''' <summary>The list of the vehicles, as the Vehiculos screen prints it.</summary>
    Private Sub InformeLinea()
        VerListado(informe.infVehiculo(1, "Listado de Vehiculos"))
    End Sub

End Class
End Namespace
