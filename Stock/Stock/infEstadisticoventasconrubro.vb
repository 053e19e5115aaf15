Namespace Stock
''' <summary>The consolidated sales statistics by group (the quantities', or the profit's, as RangoEstadisticoVentasConsolidado hands it Informes.InfEstadisticoVentasCantidadC or InfEstadisticoVentasUtilidad).</summary>
Public Class infEstadisticoventasconrubro
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "infEstadisticoventasconrubro.rpt"
    End Sub
End Class
End Namespace
