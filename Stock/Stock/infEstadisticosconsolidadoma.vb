Namespace Stock
''' <summary>The consolidated sales statistics' quantities by line and group (RangoEstadisticoVentasConsolidado), filled by Informes.InfEstadisticoVentasCantidadC.</summary>
Public Class infEstadisticosconsolidadoma
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticosconsolidadoma.rpt"
    End Sub
End Class
End Namespace
