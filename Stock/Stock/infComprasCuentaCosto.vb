Namespace Stock
' The layouts of Compras por Cuenta y Centro de Costo (RangoCompraCuentaCosto), one a period and kind
' of purchase; the report's data (SentInformes.Informes.infResumenCompras*Costo, infCompra*AnualCosto*)
' names its columns. No file holds their designs: they are blank placeholders that the report
' stand-in prints as it prints the others.

''' <summary>The purchases by account and cost centre, by day.</summary>
Public Class infComprasDiarioCostos
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

''' <summary>The import purchases by account and cost centre, by day.</summary>
Public Class infComprasDiarioImportCosto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

''' <summary>The purchases by account and cost centre, by month.</summary>
Public Class infComprasMensualCosto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

''' <summary>The import purchases by account and cost centre, by month.</summary>
Public Class infComprasMensualImportCosto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

''' <summary>The purchases by account and cost centre, the year by month.</summary>
Public Class infComprasAnualDetalladoCosto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

''' <summary>The purchases by account and cost centre, by year.</summary>
Public Class infComprasAnualResumenCosto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
End Class

End Namespace
