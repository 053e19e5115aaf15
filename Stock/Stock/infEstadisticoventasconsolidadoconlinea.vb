Namespace Stock
''' <summary>The consolidated sales statistics by line (the quantities', or the profit's, as RangoEstadisticoVentasConsolidado hands it Informes.InfEstadisticoVentasCantidadC or InfEstadisticoVentasUtilidad).</summary>
Public Class infEstadisticoventasconsolidadoconlinea
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticoventasconsolidadoconlinea.rpt"
    End Sub
End Class
End Namespace
