Namespace stock
Partial Public Class TipoArticulo

    ''' <summary>The list of the article types (TIPOARTICULO), by number, in the report viewer.</summary>
    Private Sub infTipoArticulo()
        VerListado(informe.infTipoArticulo(1, "Listado de Tipos de Articulo"))
    End Sub

End Class
End Namespace
