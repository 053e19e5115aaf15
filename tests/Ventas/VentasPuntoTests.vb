Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Funcion.VentaAnterior as the point-of-sale screens (VentasPunto, VentasPuntoCopia) first call it: a wholesale
''' customer's sale under the minimum passes only when the customer already bought at the branch (another sale, not one left open).
''' </summary>
<Collection("VentasPorLocalPunto")>
Public Class VentasPuntoTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 2810) BEGIN " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, ESTADO) VALUES (2810, 1, 1, 2810, '001-001-0002810', 0) " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, ESTADO) VALUES (2811, 1, 1, 2811, '001-001-0002811', 5) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub UnaVentaAnteriorDelClienteEnLaSucursalLaHabilita()
        Dim funcion As New Funcion.Funcion
        Assert.True(funcion.VentaAnterior(1, 2810, "001-001-0009999"))
        Assert.False(funcion.VentaAnterior(1, 2810, "001-001-0002810"))
        Assert.False(funcion.VentaAnterior(2, 2810, "001-001-0009999"))
        Assert.False(funcion.VentaAnterior(1, 2811, "001-001-0009999"))
    End Sub

End Class
