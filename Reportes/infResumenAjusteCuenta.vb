Namespace Reportes
Public Class infResumenAjusteCuenta
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
