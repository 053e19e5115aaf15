Imports System.Data.SqlClient

''' <summary>
''' The rows of the program's Buscar dialog (and BuscarCuenta's): CODIGO, NUMCODIGO and DESCRIPCION of
''' the table, sorted by the number (orden 0) or the description, as the search grid sorts them.
''' </summary>
Partial Public Class Funcion

    Public Function Buscar(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal codigo_empresa As String, ByVal orden As Integer) As SqlDataReader
        Return Buscar_Tabla(campo_codigo, campo_numero, campo_descripcion, nombre_tabla, "CODEMPRESA =", codigo_empresa, orden)
    End Function

    ''' <summary>
    ''' Buscar with the caller's condition, which ends in "CODEMPRESA = " and takes the company there.
    ''' </summary>
    Public Function Buscar_Tabla(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal condicion As String, ByVal codigo_empresa As String, ByVal orden As Integer) As SqlDataReader
        Return Lector("SELECT " & campo_codigo & " AS CODIGO, " & campo_numero & " AS NUMCODIGO, RTRIM(" & campo_descripcion & ") AS DESCRIPCION FROM " & nombre_tabla &
                      " WHERE " & condicion & " @EMPRESA ORDER BY " & If(orden = 0, "NUMCODIGO", "DESCRIPCION"), CLng(Val(codigo_empresa)))
    End Function

    ''' <summary>
    ''' The company's accounts, with their SUBCUENTA and whether they take entries (ASENTABLE), which
    ''' BuscarCuenta's callers filter on.
    ''' </summary>
    Public Function BuscarCuenta(ByVal codigo_empresa As String, ByVal orden As Integer, ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String,
                                 ByVal campo_subcuenta As String, ByVal nombre_tabla As String, ByVal campo_empresa As String) As SqlDataReader
        Return Lector("SELECT " & campo_codigo & " AS CODIGO, " & campo_numero & " AS NUMCODIGO, RTRIM(" & campo_descripcion & ") AS DESCRIPCION, " & campo_subcuenta & " AS SUBCUENTA, " &
                      "ISNULL(ASENTABLE, 0) AS ASENTABLE FROM " & nombre_tabla & " WHERE " & campo_empresa & " = @EMPRESA ORDER BY " & If(orden = 0, "NUMCODIGO", "DESCRIPCION"), CLng(Val(codigo_empresa)))
    End Function

    ''' <summary>
    ''' Stock > Configuración > Ejecutar Script: runs Script.sql beside the program (and this library) on
    ''' the database, batch by batch (the batches part at lines that hold only GO), in one transaction.
    ''' False, with nothing kept, when the file is missing or a batch fails.
    ''' </summary>
    Public Function EjecutarScript() As Boolean
        Dim archivo As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "Script.sql")
        If Not System.IO.File.Exists(archivo) Then Return False
        Dim lotes() As String = System.Text.RegularExpressions.Regex.Split(System.IO.File.ReadAllText(archivo), "^\s*GO\s*$", System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Dim tran As SqlTransaction = conn.BeginTransaction()
        Try
            For Each lote As String In lotes
                If lote.Trim <> "" Then Call New SqlCommand(lote, conn, tran).ExecuteNonQuery()
            Next
            tran.Commit()
            Return True
        Catch ex As Exception
            tran.Rollback()
            Return False
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    ''' <summary>
    ''' The kinds of transaction of the sales (TIPOTRANSACCION) for the configuration's list: Codigo and Nombre.
    ''' </summary>
    Public Function TipoTransaccion() As DataTable
        Return Generar_dt("SELECT CODTIPOTRANSACCION AS Codigo, RTRIM(DESTIPOTRANSACCION) AS Nombre FROM TIPOTRANSACCION ORDER BY NUMTIPOTRANSACCION")
    End Function

    ''' <summary>
    ''' The presence indicators of the electronic documents (INDICADORPRESENCIA) for the configuration's
    ''' list: Codigo and Nombre.
    ''' </summary>
    Public Function IndicadorPresencia() As DataTable
        Return Generar_dt("SELECT CODINDICADORPRESENCIA AS Codigo, RTRIM(DESINDICADORPRESENCIA) AS Nombre FROM INDICADORPRESENCIA ORDER BY NUMINDICADORPRESENCIA")
    End Function

End Class
