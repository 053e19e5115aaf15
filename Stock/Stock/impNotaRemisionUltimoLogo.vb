Namespace Stock
''' <summary>
''' The electronic delivery note with the company's logo, under the name that the delivery screen
''' (EntregaMercaderiaRemisionCOPIA2) and its cache class give it: Reportes.impNotaRemisionUltimoLogo1,
''' the same layout, whose other copy of the screen names it so.
''' </summary>
Public Class impNotaRemisionUltimoLogo
    Inherits Reportes.impNotaRemisionUltimoLogo1
End Class
End Namespace
