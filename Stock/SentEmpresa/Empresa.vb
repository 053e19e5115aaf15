Namespace SentEmpresa
''' <summary>
''' The companies (EMPRESA) of the Empresa screen: number, name, RUC, address, telephone and town.
''' Unlike the code tables, the rows are not kept per company: the code is the company's own.
''' </summary>
Public Class Empresa
    Private ReadOnly tabla As New SentTablas.Catalogo("EMPRESA", "EMPRESA", "Empresa")
    Private Shared ReadOnly columnas() As String = {"RUCCONTRIBUYENTE", "DIRECCION", "TELEFONO", "LOCALIDAD"}

    Public Function DsRecorrerCodigo() As DataSet
        Return SentTablas.Consulta.Datos("SELECT CODEMPRESA FROM EMPRESA ORDER BY CODEMPRESA")
    End Function

    Public Function Descripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo, columnas)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal localidad As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODEMPRESA), 0) + 1 FROM EMPRESA) " &
                            "INSERT INTO EMPRESA (CODEMPRESA, NUMEMPRESA, DESEMPRESA, RUCCONTRIBUYENTE, DIRECCION, TELEFONO, LOCALIDAD, CODUSUARIO, FECGRA) " &
                            "VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @RUC, @DIRECCION, @TELEFONO, @LOCALIDAD, @USUARIO, GETDATE())"
        Return SentTablas.Consulta.Grabar("Empresa", numero, descripcion, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql, "@NUMERO", numero, "@DESCRIPCION", descripcion,
                                          "@RUC", ruc, "@DIRECCION", direccion, "@TELEFONO", telefono, "@LOCALIDAD", localidad, "@USUARIO", codUsuario)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String,
                              ByVal localidad As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "RUCCONTRIBUYENTE", ruc, "DIRECCION", direccion, "TELEFONO", telefono, "LOCALIDAD", localidad)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
