Namespace Reportes
Public Class infMovimientoInventario
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
