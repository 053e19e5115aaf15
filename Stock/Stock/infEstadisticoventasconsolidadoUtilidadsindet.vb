Namespace Stock
''' <summary>The consolidated sales statistics' profit with no section (RangoEstadisticoVentasConsolidado), filled by Informes.InfEstadisticoVentasUtilidad.</summary>
Public Class infEstadisticoventasconsolidadoUtilidadsindet
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticoventasconsolidadoUtilidadsindet.rpt"
    End Sub
End Class
End Namespace
