Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' Archivos > Stock en falta (StockEnFalta): a product typed by its code and added goes on the
''' branch's list of missing products, which the screen's grid shows and the report lists.
''' </summary>
<CollectionDefinition("StockEnFalta")>
Public Class StockEnFaltaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("StockEnFalta")>
Public Class StockEnFaltaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 19001) " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, PRODUCTOACTIVO) VALUES (19001, 1, '19001', 'PRODUCTO I19', 1, 1)", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ElProductoAgregadoQuedaEnFalta()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla = CType(Sesion.Pulsar("PruebaToolStripMenuItem"), StockEnFalta)
            pantalla.TextBox1.Text = "19001"
            Sesion.Cerrar(Sub() pantalla.Agregar.PerformClick())
            Dim grilla = CType(CType(pantalla.Controls.Find("DGproducto", True).Single, DataGridView).DataSource, DataTable)
            Assert.Contains(grilla.Rows.Cast(Of DataRow), Function(f) CStr(f("Codigo de Barra")) = "19001")
            Dim informe = Principal.informe.InfStockEnFalta(Principal.SucCodigo, "", "").Tables(0)
            Assert.Equal("PRODUCTO I19", CStr(informe.Rows.Cast(Of DataRow).Single(Function(f) CStr(f("CODIGOBARRA")) = "19001")("DESPRODUCTO")))
            pantalla.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
