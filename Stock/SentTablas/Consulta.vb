Imports System.Data.SqlClient

Namespace SentTablas
''' <summary>
''' The queries and writes of the program's small data classes (rooms, tables, vehicles, routes...).
''' Each call opens its own connection through BD.ABD and closes it. Values go as parameters, given
''' as name and value pairs: Tabla("SELECT ... WHERE CODEMPRESA = @EMPRESA", "@EMPRESA", codEmpresa);
''' Nothing is sent as NULL. A write runs in a transaction together with its audit row.
''' </summary>
Friend NotInheritable Class Consulta

    Public Const INSERTAR As Integer = 1
    Public Const MODIFICAR As Integer = 2
    Public Const ELIMINAR As Integer = 3

    Private Sub New()
    End Sub

    Public Shared Function Tabla(ByVal sql As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            Agregar(cmd, parametros)
            Dim dt As New DataTable("Table")
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' The rows in a DataSet, as table "Table", for the screens that bind to "Table.COLUMNA".
    ''' </summary>
    Public Shared Function Datos(ByVal sql As String, ByVal ParamArray parametros() As Object) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(Tabla(sql, parametros))
        Return ds
    End Function

    ''' <summary>
    ''' The first column of the first row, or Nothing when there is no row.
    ''' </summary>
    Public Shared Function Valor(ByVal sql As String, ByVal ParamArray parametros() As Object) As Object
        Dim dt As DataTable = Tabla(sql, parametros)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>
    ''' Runs the statement in a transaction and returns the number of rows it changed; an error
    ''' rolls back and is thrown to the caller.
    ''' </summary>
    Public Shared Function Ejecutar(ByVal sql As String, ByVal ParamArray parametros() As Object) As Integer
        Dim filas As Integer
        EnTransaccion(Function(cmd)
                          cmd.CommandText = sql
                          Agregar(cmd, parametros)
                          filas = cmd.ExecuteNonQuery()
                          Return True
                      End Function)
        Return filas
    End Function

    ''' <summary>
    ''' Runs the statement and writes its audit row (SentAuditoria, AUDITORIATABLAS) in one
    ''' transaction. accion is INSERTAR, MODIFICAR or ELIMINAR. Returns False, with nothing written,
    ''' when either fails.
    ''' </summary>
    Public Shared Function Grabar(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, ByVal accion As Integer,
                                  ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sql As String, ByVal ParamArray parametros() As Object) As Boolean
        Dim auditoria As New SentAuditoria.Auditoria
        Try
            Return EnTransaccion(Function(cmd)
                                     cmd.CommandText = sql
                                     Agregar(cmd, parametros)
                                     cmd.ExecuteNonQuery()
                                     cmd.Parameters.Clear()
                                     auditoria.InsertarTabla(tabla, If(numero, ""), If(descripcion, ""), If(accion = INSERTAR, 1, 0), If(accion = MODIFICAR, 1, 0),
                                                             If(accion = ELIMINAR, 1, 0), codUsuario, codEmpresa, cmd)
                                     Return True
                                 End Function)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs accion with a command on a new connection's transaction: commits when it returns True,
    ''' rolls back when it returns False or throws (the error goes on to the caller).
    ''' </summary>
    Public Shared Function EnTransaccion(ByVal accion As Func(Of SqlCommand, Boolean)) As Boolean
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Dim trans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
        Try
            If accion(New SqlCommand("", cnn, trans)) Then
                trans.Commit()
                Return True
            End If
            trans.Rollback()
            Return False
        Catch
            trans.Rollback()
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Shared Sub Agregar(ByVal cmd As SqlCommand, ByVal parametros() As Object)
        For i As Integer = 0 To parametros.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(parametros(i)), If(parametros(i + 1), DBNull.Value))
        Next
    End Sub

    ''' <summary>
    ''' An amount as the screens hand it over (TxtMonedaBase: invariant decimal point, "0" when
    ''' empty).
    ''' </summary>
    Public Shared Function Importe(ByVal valor As String) As Decimal
        Return CDec(Val(If(valor, "0")))
    End Function

End Class
End Namespace
