Namespace Stock
''' <summary>The printed copy of an electronic delivery note (impNotaRemisionElectronica.rpt), filled by Informes.ImpEntregaMercaderiaElectronicoCorto.</summary>
Public Class impNotaRemisionElectronica
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "impNotaRemisionElectronica.rpt"
    End Sub
End Class
End Namespace
