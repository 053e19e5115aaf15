Namespace SentMarca
''' <summary>
''' The reasons of the Motivo screen (table MOTIVO): number, description and the reason of the
''' electronic-document catalogue that each one stands for (CODMOTIVOEMISION, 0 when none). A change
''' keeps the number, which the screen locks.
''' </summary>
Public Class Marca
    Public Function DsRecorrerCodigoM(ByVal codEmpresa As Long) As DataSet
        Return Sentencia.Consulta("SELECT CODMOTIVO FROM MOTIVO WHERE CODEMPRESA = @EMPRESA ORDER BY CODMOTIVO", "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcionM(ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Return Sentencia.Consulta("SELECT RTRIM(NUMMOTIVO) AS NUMMOTIVO, RTRIM(DESMOTIVO) AS DESMOTIVO, ISNULL(CODMOTIVOEMISION, 0) AS CODMOTIVOEMISION " &
                                  "FROM MOTIVO WHERE CODMOTIVO = @CODIGO AND CODEMPRESA = @EMPRESA", "@CODIGO", codigo, "@EMPRESA", codEmpresa)
    End Function

    Public Function InsertarMotivo(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMotivoEmision As Object) As Boolean
        Return Sentencia.Grabar("DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODMOTIVO), 0) + 1 FROM MOTIVO) " &
                                "INSERT INTO MOTIVO (CODMOTIVO, NUMMOTIVO, DESMOTIVO, CODMOTIVOEMISION, CODEMPRESA, CODUSUARIO, FECGRA) VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @MOTIVOEMISION, @EMPRESA, @USUARIO, GETDATE())",
                                "Motivo", numero, descripcion, Sentencia.Accion.Insertar, codUsuario, codEmpresa,
                                "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@MOTIVOEMISION", codMotivoEmision, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    Public Function ModificarMotivo(ByVal codigo As Long, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMotivoEmision As Object) As Boolean
        Return Sentencia.Grabar("UPDATE MOTIVO SET DESMOTIVO = @DESCRIPCION, CODMOTIVOEMISION = @MOTIVOEMISION, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODMOTIVO = @CODIGO",
                                "Motivo", CStr(codigo), descripcion, Sentencia.Accion.Modificar, codUsuario, codEmpresa,
                                "@DESCRIPCION", descripcion & "", "@MOTIVOEMISION", codMotivoEmision, "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    Public Function EliminarMotivo(ByVal codigo As String) As Boolean
        Return Sentencia.Borrar("SELECT RTRIM(NUMMOTIVO) AS NUMERO, RTRIM(DESMOTIVO) AS DESCRIPCION, CODUSUARIO, CODEMPRESA FROM MOTIVO WHERE CODMOTIVO = @CODIGO",
                                "DELETE FROM MOTIVO WHERE CODMOTIVO = @CODIGO", "Motivo", "@CODIGO", Val(codigo))
    End Function
End Class
End Namespace
