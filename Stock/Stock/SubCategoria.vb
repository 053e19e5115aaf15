Namespace Stock
''' <summary>
''' The sub-categories of products (Archivos > Tablas > Grupos > Sub Categoría), on
''' SentSubCategoria.SubCategoria.
''' </summary>
Public Class SubCategoria
    Inherits MantenimientoTabla

    Public Sub New()
        Name = "SubCategoria"
        Text = "Sub Categoría de Productos"
        tablaSimple = New SentSubCategoria.SubCategoria
        busqueda = {"SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria"}
    End Sub
End Class
End Namespace
