Namespace Reportes
Public Class infResumenTransferenciaCuenta
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
