''' <summary>
''' A table of codes that a screen keeps with number and description (brands, models, origins,
''' article types, lines): the company's internal codes to browse, one row's number and description,
''' and the insert, change and delete that the screen saves, each with its audit row. The new code is
''' one more than the highest of the table. Each class names its table, its three columns and the
''' name of its audit rows.
''' </summary>
Public MustInherit Class TablaMaestra
    Protected ReadOnly tabla, campoCodigo, campoNumero, campoDescripcion, nombre As String

    Protected Sub New(ByVal tabla As String, ByVal campoCodigo As String, ByVal campoNumero As String, ByVal campoDescripcion As String, ByVal nombre As String)
        Me.tabla = tabla
        Me.campoCodigo = campoCodigo
        Me.campoNumero = campoNumero
        Me.campoDescripcion = campoDescripcion
        Me.nombre = nombre
    End Sub

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Sentencia.Consulta("SELECT " & campoCodigo & " FROM " & tabla & " WHERE CODEMPRESA = @EMPRESA ORDER BY " & campoCodigo, "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataSet
        Return Sentencia.Consulta("SELECT " & campoCodigo & ", RTRIM(" & campoNumero & ") AS " & campoNumero & ", RTRIM(" & campoDescripcion & ") AS " & campoDescripcion &
                                  " FROM " & tabla & " WHERE " & campoCodigo & " = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Alta(numero, descripcion, nombre, codUsuario, codEmpresa)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Cambio(codigo, numero, descripcion, nombre, codUsuario, codEmpresa)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Baja(codigo, numero, descripcion, nombre, codUsuario, codEmpresa)
    End Function

    Protected Function Alta(ByVal numero As String, ByVal descripcion As String, ByVal auditoria As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar("DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(" & campoCodigo & "), 0) + 1 FROM " & tabla & ") " &
                                "INSERT INTO " & tabla & " (" & campoCodigo & ", " & campoNumero & ", " & campoDescripcion & ", CODEMPRESA, CODUSUARIO, FECGRA) " &
                                "VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @EMPRESA, @USUARIO, GETDATE())",
                                auditoria, numero, descripcion, Sentencia.Accion.Insertar, codUsuario, codEmpresa,
                                "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    Protected Function Cambio(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal auditoria As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar("UPDATE " & tabla & " SET " & campoNumero & " = @NUMERO, " & campoDescripcion & " = @DESCRIPCION, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
                                "WHERE " & campoCodigo & " = @CODIGO",
                                auditoria, numero, descripcion, Sentencia.Accion.Modificar, codUsuario, codEmpresa,
                                "@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    Protected Function Baja(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal auditoria As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar("DELETE FROM " & tabla & " WHERE " & campoCodigo & " = @CODIGO",
                                auditoria, numero, descripcion, Sentencia.Accion.Eliminar, codUsuario, codEmpresa, "@CODIGO", codigo)
    End Function
End Class
