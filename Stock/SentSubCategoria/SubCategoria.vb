Namespace SentSubCategoria
''' <summary>
''' The sub-categories of products (SUBCATEGORIAPRODUCTO) of the Sub Categoría screen.
''' </summary>
Public Class SubCategoria
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("SUBCATEGORIAPRODUCTO", "SUBCATEGORIA", "Sub Categoria de Productos")
    End Sub
End Class
End Namespace
