Namespace Reportes
Public Class infResumenCompraCuenta
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
