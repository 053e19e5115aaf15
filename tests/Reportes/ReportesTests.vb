Imports System.IO
Imports CrystalDecisions.Shared
Imports Xunit

Public Class ReportesTests

    <Fact>
    Public Sub ImpFactura_ExportsTheRowsOfItsDataSource()
        Dim ds As New DataSet("INFORME")
        Dim detalle = ds.Tables.Add("Detalle")
        detalle.Columns.Add("CODIGO")
        detalle.Columns.Add("DESCRIPCION")
        detalle.Columns.Add("CANTIDAD", GetType(Integer))
        detalle.Rows.Add("P1", "Azúcar, 1 kg", 3)
        detalle.Rows.Add("P2", "Yerba ""Selecta""", 12)
        Dim reporte As New Reportes.impFactura
        reporte.SetDataSource(ds)

        Using lector As New StreamReader(reporte.ExportToStream(ExportFormatType.CharacterSeparatedValues))
            Assert.Equal("CODIGO,DESCRIPCION,CANTIDAD" & Environment.NewLine &
                         "P1,""Azúcar, 1 kg"",3" & Environment.NewLine &
                         "P2,""Yerba """"Selecta"""""",12" & Environment.NewLine, lector.ReadToEnd())
        End Using
    End Sub

End Class
