Namespace Stock
''' <summary>
''' The categories of products (Archivos > Tablas > Grupos > Categoría), on SentCategoria.Categoria.
''' </summary>
Public Class Categoria
    Inherits MantenimientoTabla

    Public Sub New()
        Name = "Categoria"
        Text = "Categoría de Productos"
        tablaSimple = New SentCategoria.Categoria
        busqueda = {"CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria"}
    End Sub
End Class
End Namespace
