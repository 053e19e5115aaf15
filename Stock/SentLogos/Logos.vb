Namespace SentLogos
''' <summary>
''' The logos of the Logos screen (table LOGOS): number, description and the picture that the
''' invoices and remissions print (LOGOIMAGEN, returned as IMAGEN). A picture that is not bytes (the
''' screen's empty Tag) is stored as a binary NULL. The screen deletes a logo by its number, with no
''' user for an audit row.
''' </summary>
Public Class Logos
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODLOGO FROM LOGOS WHERE CODEMPRESA = @EMPRESA ORDER BY CODLOGO", "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(NUMLOGO) AS NUMLOGO, RTRIM(DESCRIPCION) AS DESCRIPCION, LOGOIMAGEN AS IMAGEN FROM LOGOS WHERE CODLOGO = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal imagen As Object) As Boolean
        Return SentTablas.Consulta.Grabar("Logos", numero, descripcion, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa,
                                          "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODLOGO), 0) + 1 FROM LOGOS) " &
                                          "INSERT INTO LOGOS (CODLOGO, NUMLOGO, DESCRIPCION, LOGOIMAGEN, CODEMPRESA, CODUSUARIO, FECGRA) VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @IMAGEN, @EMPRESA, @USUARIO, GETDATE())",
                                          "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@IMAGEN", Binario(imagen), "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal imagen As Object) As Boolean
        Return SentTablas.Consulta.Grabar("Logos", numero, descripcion, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa,
                                          "UPDATE LOGOS SET NUMLOGO = @NUMERO, DESCRIPCION = @DESCRIPCION, LOGOIMAGEN = @IMAGEN, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODLOGO = @CODIGO",
                                          "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@IMAGEN", Binario(imagen), "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    Public Function Eliminar(ByVal numero As String) As Boolean
        Try
            Return SentTablas.Consulta.Ejecutar("DELETE FROM LOGOS WHERE NUMLOGO = @NUMERO", "@NUMERO", numero & "") > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function Binario(ByVal valor As Object) As Object
        If TypeOf valor Is Byte() Then Return valor
        Return SqlTypes.SqlBinary.Null
    End Function
End Class
End Namespace
