Namespace SentCategoria
''' <summary>
''' The product categories (CATEGORIAPRODUCTO) of the Categoría de Productos screen, which names
''' the audit rows.
''' </summary>
Public Class Categoria
    Inherits SentTablas.TablaSimple

    Public Sub New()
        MyBase.New("CATEGORIAPRODUCTO", "CATEGORIA", "Categoria de Productos")
    End Sub

    Public Overloads Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Catalogo(tabla).Insertar(numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Overloads Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Catalogo(tabla).Modificar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Overloads Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Catalogo(tabla).Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

    Private Function Catalogo(ByVal tabla As String) As SentTablas.Catalogo
        Return New SentTablas.Catalogo("CATEGORIAPRODUCTO", "CATEGORIA", tabla)
    End Function
End Class
End Namespace
