Namespace Reportes
Public Class infMovimientoOrdenCompra
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
