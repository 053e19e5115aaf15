Namespace Stock
''' <summary>The invoice layout of the sale to another branch VentasSucursal (impFacturaLanleVel.rpt), filled by Informes.ImpfacturaautoimpresorDE.</summary>
Public Class impFacturaLanleVel
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "impFacturaLanleVel.rpt"
    End Sub
End Class
End Namespace
