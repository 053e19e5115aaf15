Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' What the customer's remission screen (RemisionCliente) first calls: SentDevolucion's save of a remission takes the first
''' number of its voucher that no remission holds, and its lines; it reads back joined to its vehicle; its delete takes both.
''' </summary>
<Collection("ComprasRemisiones")>
Public Class RemisionClienteTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VEHICULOS WHERE CODVEHICULO = 2671) BEGIN " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (267, 1, 267, 'LOCAL 267') " &
                 "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (2671, 1, 'RMC', 'REMISION CLIENTE') " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (2671, 1, '2671', 'GOMEZ', 'ANA') " &
                 "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (2671, 1, '2671', 'VENDEDOR 267') " &
                 "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA) VALUES (2671, 1, 'GS267', 'GUARANI 267') " &
                 "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, COHEFICIENTE) VALUES (2671, 1, '10', 1.1) " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODIVA, CODMONEDA) VALUES (2671, 1, '267001', 'ARENA', 2671, 2671) " &
                 "INSERT INTO VEHICULOS (CODVEHICULO, NUMVEHICULO, DESVEHICULO, CODEMPRESA) VALUES (2671, '2671', 'CAMION 267', 1) " &
                 "INSERT INTO REMISIONCLIENTE (CODREMISIONCLIENTE, CODEMPRESA, CODCOMPROBANTE, NUMREMISIONCLIENTE) VALUES (2670, 1, 2671, '5') END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LaRemisionTomaElPrimerNumeroLibreYSeEliminaConSusLineas()
        Dim lineas As New DataTable
        For Each columna In {"Codproducto", "cantidad", "precioventabruto", "precioventaneto", "precioventalista", "costopromedio", "ultimocosto", "poriva", "pordesc", "porcencomi"}
            lineas.Columns.Add(columna)
        Next
        lineas.Rows.Add("2671", "3", "1100", "1000", "0", "0", "0", "10", "0", "0")
        Dim devolucion As New SentDevolucion.Devolucion
        Dim codigo = devolucion.insertarRemision(2671, 1, 1, 267, 2671, 2671, "5", #1/10/2024#, "1", "1", "0", "3000", "300", "3300", "0", "0", "0", lineas,
                                                 "10.0.0.267", 2671, "5", "", "", "RUTA 2", "40", "0", "2671", "0", "0", "0", "0")
        Assert.NotEqual(0L, codigo)
        Dim remision = devolucion.DsRecorrerDescripcionREME(codigo).Rows(0)
        Assert.Equal("6", remision("NUMREMISIONCLIENTE").ToString.Trim)
        Assert.Equal("CAMION 267", remision("DESVEHICULO").ToString.Trim)
        Assert.Equal(3D, CDec(devolucion.DsRecorrerDetalleREME(codigo).Rows(0)("CANTIDADREMITIDA")))

        Assert.True(devolucion.eliminarREME(codigo, 267, lineas, 1, 1, 2671, 2671, "1", "1", "10/01/2024", "3300", "6", "0"))
        Assert.Equal(0, devolucion.DsRecorrerDescripcionREME(codigo).Rows.Count)
        Assert.Equal(0, devolucion.DsRecorrerDetalleREME(codigo).Rows.Count)
    End Sub

End Class
