Namespace SentCategoria
''' <summary>
''' The product categories of the Categoría de Productos screen (table CATEGORIAPRODUCTO), read into
''' DataTables. The screen names the audit rows.
''' </summary>
Public Class Categoria
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("CATEGORIAPRODUCTO", "CODCATEGORIA", "NUMCATEGORIA", "DESCATEGORIA", "Categoria de Productos")
    End Sub

    Public Shadows Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return MyBase.DsRecorrerCodigo(codEmpresa).Tables(0)
    End Function

    Public Shadows Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return MyBase.DsRecorrerDescripcion(codigo).Tables(0)
    End Function

    Public Overloads Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Alta(numero, descripcion, tabla, codUsuario, codEmpresa)
    End Function

    Public Overloads Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Cambio(codigo, numero, descripcion, tabla, codUsuario, codEmpresa)
    End Function

    Public Overloads Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Baja(codigo, numero, descripcion, tabla, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
