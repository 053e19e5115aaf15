Namespace Reportes
Public Class infControlCargaTransferencias
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class
End Namespace
