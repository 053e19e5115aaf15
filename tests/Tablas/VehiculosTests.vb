Imports Xunit

''' <summary>The Vehiculos screen's data class (Archivos > Tablas > Vehículos) on the SQL Server stand-in.</summary>
<Collection("SqlServer")>
Public Class VehiculosTests

    Private ReadOnly db As SqlServerFixture

    Public Sub New(db As SqlServerFixture)
        Me.db = db
    End Sub

    <Fact>
    Public Sub InsertarModificarEliminar_WriteTheVehicleAndReadItBack()
        Dim sentVehiculos As New SentVehiculos.Vehiculos
        Assert.True(sentVehiculos.Insertar("V01", "CAMION", "PROPIO", 0, "ABC 123", 1, 1, "0", "0", "0", "VOLVO"))
        Dim codigos = sentVehiculos.DsRecorrerCodigo(1).Tables(0)
        Assert.Equal(1, codigos.Rows.Count)
        Dim codigo = CLng(codigos.Rows(0)("codVehiculo"))

        Dim fila = sentVehiculos.DsRecorrerDescripcion(codigo, 1).Tables(0).Rows(0)
        Assert.Equal("V01", fila("NUMVEHICULO"))
        Assert.Equal("CAMION", fila("DESVEHICULO"))
        Assert.Equal("ABC 123", fila("CHAPA"))
        Assert.Equal("NO REGISTRA", fila("DESTIPOVEHICULO"))
        Assert.Equal(0D, CDec(fila("CODPROVEEDOR")))

        Assert.True(sentVehiculos.Modificar(codigo, "CAMION GRANDE", "PROPIO", 0, "XYZ 987", 1, 1, 0, 0, "0", "SCANIA"))
        fila = sentVehiculos.DsRecorrerDescripcion(codigo, 1).Tables(0).Rows(0)
        Assert.Equal("V01", fila("NUMVEHICULO"))
        Assert.Equal("CAMION GRANDE", fila("DESVEHICULO"))
        Assert.Equal("XYZ 987", fila("CHAPA"))
        Assert.Equal("SCANIA", fila("MARCA"))

        Assert.True(sentVehiculos.Eliminar(codigo))
        Assert.Equal(0, sentVehiculos.DsRecorrerCodigo(1).Tables(0).Rows.Count)
    End Sub

End Class
