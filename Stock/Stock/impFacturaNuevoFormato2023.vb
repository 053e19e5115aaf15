Namespace Stock
''' <summary>The invoice layout of the point-of-sale screen VentasPDVnuevo (impFacturaNuevoFormato2023.rpt), filled by Informes.impFacturaNuevoFormatoContinuo_NUEVO.</summary>
Public Class impFacturaNuevoFormato2023
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ResourceName = "impFacturaNuevoFormato2023.rpt"
    End Sub
End Class
End Namespace
