Namespace Reportes
Public Class infFichaArticulo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
