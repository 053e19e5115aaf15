Namespace Reportes
Public Class infControlCargaOrdenesCompra
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
