Namespace Reportes
Public Class infControlCargaInventario
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
