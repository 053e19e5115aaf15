Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("RangoComprobantes")>
Public Class RangoComprobantesCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' What the range printing screens first call: the debit notes of the voucher range (RangoComprobante) are
''' the sales that its condition picks, each printed once; and an invoice exported as PDF (RangoExportacionTicket)
''' is no longer enabled for another export.
''' </summary>
<Collection("RangoComprobantes")>
Public Class RangoComprobantesTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 2631) BEGIN " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (263, 1, '263', 'LOCAL 263') " &
                 "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (2631, 'ND263', 'NOTA DE DEBITO') " &
                 "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (2632, 'FC263', 'FACTURA') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, FECHAVENTA) VALUES (2631, 1, 263, 2631, '001-001-0002631', '10/01/2024') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, FECHAVENTA) VALUES (2632, 1, 263, 2631, '001-001-0002632', '10/03/2024') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, FECHAVENTA) VALUES (2633, 1, 263, 2632, '001-001-0002633', '10/01/2024') END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasNotasDeDebitoSonLasVentasDelRango()
        Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Dim condiciones = "AND S.NUMSUCURSAL >= '263' AND S.NUMSUCURSAL <= '263' AND TC.NUMTIPOCOMPRO >= 'ND263' AND TC.NUMTIPOCOMPRO <= 'ND263' " &
                          "AND V.FECHAVENTA >= '01/01/2024' AND V.FECHAVENTA <= '31/01/2024' "
        Dim notas = informe.ImpNotaDebitoUltimo("", 1, "EMPRESA", 263, "LOCAL 263", "263", "", "263", "", "ND263", "", "ND263", "", "", "", "01/01/2024", "31/01/2024", 0, condiciones, "")
        Assert.Equal({"001-001-0002631"}, notas.Tables("Cabecera").Rows.Cast(Of DataRow).Select(Function(f) CStr(f("Campo3"))).ToArray)
    End Sub

    <Fact>
    Public Sub UnaFacturaExportadaNoSeExportaDeNuevo()
        Dim ventas As New SentVentas.Ventas
        Assert.Equal(-1L, ventas.Insertar_reexportacion_venta(2633, 1, 1, 263, 2632, "001-001-0002633"))
        ventas.Deshabilitar_Reexportacion(2633, 263, 2632, 1, 1)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Assert.Equal(1, CInt(New SqlCommand("SELECT ISNULL(ESTADOPDF, 0) FROM VENTAS WHERE CODVENTA = 2633", cnn).ExecuteScalar()))
            Assert.Equal(0, CInt(New SqlCommand("SELECT HABILITADA FROM VENTASREEXPORTACION WHERE CODVENTA = 2633", cnn).ExecuteScalar()))
        End Using
    End Sub

End Class
