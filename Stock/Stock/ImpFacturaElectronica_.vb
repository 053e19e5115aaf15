Namespace Stock
''' <summary>The electronic invoice's printed copy under the name the point-of-sale screens give it: the report Reportes.ImpFacturaElectronica.</summary>
Public Class ImpFacturaElectronica_
    Inherits Reportes.ImpFacturaElectronica
End Class
End Namespace
