Namespace Stock
''' <summary>
''' The list of the price priorities that the Prioridad de Precios screen prints (its cache class is
''' CachedinfPrecioPrioridad).
''' </summary>
Public Class infPrecioPrioridad
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String = "infPrecioPrioridad.rpt"
    Public Overrides Property FullResourceName() As String = "Stock.infPrecioPrioridad.rpt"
End Class

''' <summary>
''' The list of the discount percentages that the %Descuento screen prints.
''' </summary>
Public Class infDescuentoProducto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String = "infDescuentoProducto.rpt"
    Public Overrides Property FullResourceName() As String = "Stock.infDescuentoProducto.rpt"
End Class

''' <summary>
''' The list of the units of measure that the Unidad de Medida screen prints.
''' </summary>
Public Class infUnidadMedida
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String = "infUnidadMedida.rpt"
    Public Overrides Property FullResourceName() As String = "Stock.infUnidadMedida.rpt"
End Class
End Namespace
