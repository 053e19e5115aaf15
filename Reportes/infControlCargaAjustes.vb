Namespace Reportes
Public Class infControlCargaAjustes
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
