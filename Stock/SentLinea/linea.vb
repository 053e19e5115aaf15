Namespace SentLinea
''' <summary>
''' The lines (LINEA) of the Linea screen. The screen changes a line by its number, which it keeps
''' locked while editing, and deletes it by its internal code, with no user for an audit row.
''' </summary>
Public Class linea
    Inherits SentTablas.TablaDatos

    Public Sub New()
        MyBase.New("LINEA", "LINEA", "Linea")
    End Sub

    Public Overloads Function Modificar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim codigo As Object = SentTablas.Consulta.Valor("SELECT CODLINEA FROM LINEA WHERE NUMLINEA = @NUMERO AND CODEMPRESA = @EMPRESA", "@NUMERO", numero & "", "@EMPRESA", codEmpresa)
        Return codigo IsNot Nothing AndAlso Modificar(CLng(codigo), numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Overloads Function Eliminar(ByVal codigo As Long) As Boolean
        Return New SentTablas.Catalogo("LINEA", "LINEA", "Linea").Eliminar(codigo)
    End Function
End Class
End Namespace
