Imports Xunit

''' <summary>The Rubro screen's data class (Archivos > Tablas > Grupos > Rubro) on the SQL Server stand-in.</summary>
<Collection("SqlServer")>
Public Class RubroTests

    Private ReadOnly db As SqlServerFixture

    Public Sub New(db As SqlServerFixture)
        Me.db = db
    End Sub

    Private Shared Function Descripcion(sentRubro As SentRubro.Rubro, codigo As Long, empresa As Long) As DataRow
        Return sentRubro.DsRecorrerDescripcion(codigo, empresa).Tables(0).Rows(0)
    End Function

    <Fact>
    Public Sub InsertarModificarEliminar_WriteTheGroupAndReadItBack()
        Dim sentRubro As New SentRubro.Rubro
        Assert.True(sentRubro.Insertar("R01", "BEBIDAS", 1, 301))
        Dim codigos = sentRubro.DsRecorrerCodigo(301).Tables(0)
        Assert.Equal(1, codigos.Rows.Count)
        Dim codigo = CLng(codigos.Rows(0)("CODRUBRO"))
        Assert.Equal("BEBIDAS", Descripcion(sentRubro, codigo, 301)("DESRUBRO"))

        Assert.True(sentRubro.Modificar("R01", "BEBIDAS FRIAS", 1, 301))
        Dim fila = Descripcion(sentRubro, codigo, 301)
        Assert.Equal("R01", fila("NUMRUBRO"))
        Assert.Equal("BEBIDAS FRIAS", fila("DESRUBRO"))

        Assert.True(sentRubro.Eliminar(codigo))
        Assert.Equal(0, sentRubro.DsRecorrerCodigo(301).Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub TwoCompanies_GetTheirOwnCodesAndModificarKeepsToItsCompany()
        Dim sentRubro As New SentRubro.Rubro
        Assert.True(sentRubro.Insertar("R01", "LACTEOS", 1, 302))
        Assert.True(sentRubro.Insertar("R01", "LACTEOS", 1, 303))
        Dim codigo302 = CLng(sentRubro.DsRecorrerCodigo(302).Tables(0).Rows(0)("CODRUBRO"))
        Dim codigo303 = CLng(sentRubro.DsRecorrerCodigo(303).Tables(0).Rows(0)("CODRUBRO"))
        Assert.Equal(codigo302 + 1, codigo303)

        Assert.True(sentRubro.Modificar("R01", "QUESOS", 1, 303))
        Assert.Equal("LACTEOS", Descripcion(sentRubro, codigo302, 302)("DESRUBRO"))
        Assert.Equal("QUESOS", Descripcion(sentRubro, codigo303, 303)("DESRUBRO"))
    End Sub

End Class
