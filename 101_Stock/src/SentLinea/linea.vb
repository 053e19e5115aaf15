Namespace SentLinea
''' <summary>
''' The lines of the Linea screen (table LINEA). The screen changes a line by its number, which it
''' keeps locked while editing, and deletes it by its internal code.
''' </summary>
Public Class linea
    Inherits TablaMaestra

    Public Sub New()
        MyBase.New("LINEA", "CODLINEA", "NUMLINEA", "DESLINEA", "Linea")
    End Sub

    Public Overloads Function Modificar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar("UPDATE LINEA SET DESLINEA = @DESCRIPCION, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE NUMLINEA = @NUMERO AND CODEMPRESA = @EMPRESA",
                                nombre, numero, descripcion, Sentencia.Accion.Modificar, codUsuario, codEmpresa,
                                "@DESCRIPCION", descripcion & "", "@USUARIO", codUsuario, "@NUMERO", numero & "", "@EMPRESA", codEmpresa)
    End Function

    Public Overloads Function Eliminar(ByVal codigo As Long) As Boolean
        Return Sentencia.Borrar("SELECT RTRIM(NUMLINEA) AS NUMERO, RTRIM(DESLINEA) AS DESCRIPCION, CODUSUARIO, CODEMPRESA FROM LINEA WHERE CODLINEA = @CODIGO",
                                "DELETE FROM LINEA WHERE CODLINEA = @CODIGO", nombre, "@CODIGO", codigo)
    End Function
End Class
End Namespace
