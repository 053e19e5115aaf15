Namespace Reportes
Public Class infMovimientoAjustes
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
