Namespace SentTipoArticulo
''' <summary>
''' The article types of the Tipo de Articulo screen.
''' </summary>
Public Class TipoArticulo
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("TIPOARTICULO", "CODTIPOARTICULO", "NUMTIPOARTICULO", "DESTIPOARTICULO", "Tipo de Articulo")
    End Sub
End Class
End Namespace
