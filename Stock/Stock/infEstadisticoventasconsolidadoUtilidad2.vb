Namespace Stock
''' <summary>The consolidated sales statistics' profit by line and group (RangoEstadisticoVentasConsolidado), filled by Informes.InfEstadisticoVentasUtilidad.</summary>
Public Class infEstadisticoventasconsolidadoUtilidad2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticoventasconsolidadoUtilidad2.rpt"
    End Sub
End Class
End Namespace
