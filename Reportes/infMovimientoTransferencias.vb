Namespace Reportes
Public Class infMovimientoTransferencias
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
