Namespace Reportes
Public Class infMovimientoCompras
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
