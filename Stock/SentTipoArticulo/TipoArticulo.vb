Namespace SentTipoArticulo
''' <summary>
''' The article types (TIPOARTICULO) of the Tipo de Articulo screen.
''' </summary>
Public Class TipoArticulo
    Inherits SentTablas.TablaDatos

    Public Sub New()
        MyBase.New("TIPOARTICULO", "TIPOARTICULO", "Tipo de Articulo")
    End Sub
End Class
End Namespace
