Namespace SentTablas
''' <summary>
''' A table of the program whose rows are a code, a number and a description per company
''' (COD/NUM/DES followed by the same suffix, e.g. CODDIA, NUMDIA, DESDIA in DIAS), with the
''' maintenance screens' operations. A new row's code is the highest code of the table plus one.
''' Other columns of a row go as name and value pairs (columnas): Insertar(..., "ACTIVO", 1).
''' </summary>
Friend Class Catalogo
    Private ReadOnly tabla As String
    Private ReadOnly codigo As String
    Private ReadOnly numero As String
    Private ReadOnly columnaDescripcion As String
    ''' <summary>
    ''' The table's name in the audit.
    ''' </summary>
    Private ReadOnly nombre As String

    Public Sub New(ByVal tabla As String, ByVal sufijo As String, ByVal nombre As String)
        Me.tabla = tabla
        codigo = "COD" & sufijo
        numero = "NUM" & sufijo
        columnaDescripcion = "DES" & sufijo
        Me.nombre = nombre
    End Sub

    Public Function Codigos(ByVal codEmpresa As Long) As DataTable
        Return Consulta.Tabla("SELECT " & codigo & " FROM " & tabla & " WHERE CODEMPRESA = @EMPRESA ORDER BY " & codigo, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The number and description of the row, trimmed, and the other columns named.
    ''' </summary>
    Public Function Descripcion(ByVal cod As Long, ByVal ParamArray columnas() As String) As DataTable
        Dim otras As String = String.Concat(columnas.Select(Function(c) ", " & c))
        Return Consulta.Tabla("SELECT RTRIM(" & numero & ") AS " & numero & ", RTRIM(" & columnaDescripcion & ") AS " & columnaDescripcion & otras &
                              " FROM " & tabla & " WHERE " & codigo & " = @CODIGO", "@CODIGO", cod)
    End Function

    Public Function Insertar(ByVal num As String, ByVal des As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal ParamArray columnas() As Object) As Boolean
        Dim nombres As String = ""
        Dim valores As String = ""
        For i As Integer = 0 To columnas.Length - 2 Step 2
            nombres &= ", " & CStr(columnas(i))
            valores &= ", @" & CStr(columnas(i))
        Next
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(" & codigo & "), 0) + 1 FROM " & tabla & ") " &
                            "INSERT INTO " & tabla & " (" & codigo & ", " & numero & ", " & columnaDescripcion & ", CODUSUARIO, CODEMPRESA, FECGRA" & nombres & ") " &
                            "VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @USUARIO, @EMPRESA, GETDATE()" & valores & ")"
        Return Consulta.Grabar(nombre, num, des, Consulta.INSERTAR, codUsuario, codEmpresa, sql,
                               Parametros(columnas, "@NUMERO", If(num, ""), "@DESCRIPCION", If(des, ""), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa))
    End Function

    ''' <summary>
    ''' Changes the description and the other columns named; the number stays as it was inserted.
    ''' </summary>
    Public Function Modificar(ByVal cod As Long, ByVal num As String, ByVal des As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal ParamArray columnas() As Object) As Boolean
        Dim cambios As String = ""
        For i As Integer = 0 To columnas.Length - 2 Step 2
            cambios &= ", " & CStr(columnas(i)) & " = @" & CStr(columnas(i))
        Next
        Dim sql As String = "UPDATE " & tabla & " SET " & columnaDescripcion & " = @DESCRIPCION, CODUSUARIO = @USUARIO, FECGRA = GETDATE()" & cambios &
                            " WHERE " & codigo & " = @CODIGO"
        Return Consulta.Grabar(nombre, num, des, Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
                               Parametros(columnas, "@DESCRIPCION", If(des, ""), "@USUARIO", codUsuario, "@CODIGO", cod))
    End Function

    Public Function Eliminar(ByVal cod As Long, ByVal num As String, ByVal des As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Consulta.Grabar(nombre, num, des, Consulta.ELIMINAR, codUsuario, codEmpresa,
                               "DELETE FROM " & tabla & " WHERE " & codigo & " = @CODIGO", "@CODIGO", cod)
    End Function

    ''' <summary>
    ''' For the screens that delete by code alone: no audit row, since they pass no user.
    ''' </summary>
    Public Function Eliminar(ByVal cod As Long) As Boolean
        Try
            Return Consulta.Ejecutar("DELETE FROM " & tabla & " WHERE " & codigo & " = @CODIGO", "@CODIGO", cod) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function Parametros(ByVal columnas() As Object, ByVal ParamArray fijos() As Object) As Object()
        Dim lista As New List(Of Object)(fijos)
        For i As Integer = 0 To columnas.Length - 2 Step 2
            lista.Add("@" & CStr(columnas(i)))
            lista.Add(columnas(i + 1))
        Next
        Return lista.ToArray()
    End Function

End Class
End Namespace
