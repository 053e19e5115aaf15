Namespace SentLogos
''' <summary>
''' The logos of the Logos screen (table LOGOS): number, description and the picture that the
''' invoices and remissions print (LOGOIMAGEN, returned as IMAGEN). A picture that is not bytes (the
''' screen's empty Tag) is stored as NULL,
''' sent as a binary NULL for the binary column. The screen deletes a logo by its number.
''' </summary>
Public Class Logos
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.ConsultaTabla("CODIGO", "SELECT CODLOGO FROM LOGOS WHERE CODEMPRESA = @EMPRESA ORDER BY CODLOGO", "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return Sentencia.ConsultaTabla("DESCRIPCION", "SELECT CODLOGO, RTRIM(NUMLOGO) AS NUMLOGO, RTRIM(DESCRIPCION) AS DESCRIPCION, LOGOIMAGEN AS IMAGEN FROM LOGOS WHERE CODLOGO = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal imagen As Object) As Boolean
        Return Sentencia.Grabar("DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODLOGO), 0) + 1 FROM LOGOS) " &
                                "INSERT INTO LOGOS (CODLOGO, NUMLOGO, DESCRIPCION, LOGOIMAGEN, CODEMPRESA, CODUSUARIO, FECGRA) VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @IMAGEN, @EMPRESA, @USUARIO, GETDATE())",
                                "Logos", numero, descripcion, Sentencia.Accion.Insertar, codUsuario, codEmpresa,
                                "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@IMAGEN", Binario(imagen), "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal imagen As Object) As Boolean
        Return Sentencia.Grabar("UPDATE LOGOS SET NUMLOGO = @NUMERO, DESCRIPCION = @DESCRIPCION, LOGOIMAGEN = @IMAGEN, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODLOGO = @CODIGO",
                                "Logos", numero, descripcion, Sentencia.Accion.Modificar, codUsuario, codEmpresa,
                                "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@IMAGEN", Binario(imagen), "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    Public Function Eliminar(ByVal numero As String) As Boolean
        Return Sentencia.Borrar("SELECT RTRIM(NUMLOGO) AS NUMERO, RTRIM(DESCRIPCION) AS DESCRIPCION, CODUSUARIO, CODEMPRESA FROM LOGOS WHERE NUMLOGO = @NUMERO",
                                "DELETE FROM LOGOS WHERE NUMLOGO = @NUMERO", "Logos", "@NUMERO", numero & "")
    End Function

    Private Function Binario(ByVal valor As Object) As Object
        If TypeOf valor Is Byte() Then Return valor
        Return SqlTypes.SqlBinary.Null
    End Function
End Class
End Namespace
