Namespace Stock
''' <summary>The consolidated sales statistics' quantities with no section (RangoEstadisticoVentasConsolidado), filled by Informes.InfEstadisticoVentasCantidadC.</summary>
Public Class infEstadisticoventasconsolidadosindetalle
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticoventasconsolidadosindetalle.rpt"
    End Sub
End Class
End Namespace
