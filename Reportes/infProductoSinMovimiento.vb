Namespace Reportes
Public Class infProductoSinMovimiento
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
