Imports System.Data.SqlClient

''' <summary>
''' A transaction of several statements for the data classes that write more than one row, on the
''' queries of SentTablas.Consulta: its statements run on one command, Auditar writes the audit row
''' through SentAuditoria on that command, Confirmar commits, and Dispose rolls back what was not
''' committed and closes the connection. Values go as name and value pairs, as with Consulta. The
''' shared functions add what those data classes read besides: a named table, a reader, and the
''' screens' empty codes and amounts.
''' </summary>
Friend Class Sentencia
    Implements IDisposable

    Private ReadOnly ser As New BD.ABD
    Private cnn As SqlConnection
    Private ReadOnly tran As SqlTransaction
    Private ReadOnly cmd As SqlCommand
    Private confirmada As Boolean

    Public Sub New()
        cnn = ser.Abrir()
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
        cmd = New SqlCommand("", cnn, tran)
    End Sub

    Public Function Ejecutar(ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Preparar(sql, valores)
        Return cmd.ExecuteNonQuery()
    End Function

    Public Function Escalar(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Preparar(sql, valores)
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Rows read inside the transaction, so they include what it has written.
    ''' </summary>
    Public Function Filas(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Preparar(sql, valores)
        Dim dt As New DataTable
        Call New SqlDataAdapter(cmd).Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' accion is SentTablas.Consulta.INSERTAR, MODIFICAR or ELIMINAR.
    ''' </summary>
    Public Sub Auditar(ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal accion As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long)
        cmd.Parameters.Clear()
        Dim auditoria As New SentAuditoria.Auditoria
        auditoria.InsertarTabla(tabla, If(codigo, ""), If(descripcion, ""), If(accion = SentTablas.Consulta.INSERTAR, 1, 0), If(accion = SentTablas.Consulta.MODIFICAR, 1, 0),
                                If(accion = SentTablas.Consulta.ELIMINAR, 1, 0), codUsuario, codEmpresa, cmd)
    End Sub

    Public Sub Confirmar()
        tran.Commit()
        confirmada = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If cnn Is Nothing Then Return
        If Not confirmada Then
            Try
                tran.Rollback()
            Catch
            End Try
        End If
        ser.Cerrar(cnn)
        cnn = Nothing
    End Sub

    Private Sub Preparar(ByVal sql As String, ByVal valores() As Object)
        cmd.CommandText = sql
        cmd.Parameters.Clear()
        SentTablas.Consulta.Agregar(cmd, valores)
    End Sub

    ''' <summary>
    ''' The rows as a table of the name given, as the screens' grid styles and bindings look it up.
    ''' </summary>
    Public Shared Function Tabla(ByVal nombre As String, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim dt As DataTable = SentTablas.Consulta.Tabla(sql, valores)
        dt.TableName = nombre
        Return dt
    End Function

    ''' <summary>
    ''' The reader closes its connection when it is closed.
    ''' </summary>
    Public Shared Function Lector(ByVal sql As String, ByVal ParamArray valores() As Object) As SqlDataReader
        Dim aux As New BD.ABD
        Dim comando As New SqlCommand(sql, aux.Abrir())
        SentTablas.Consulta.Agregar(comando, valores)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Runs escribir in a transaction: True once committed, False when it throws (rolled back).
    ''' </summary>
    Public Shared Function Grabar(ByVal escribir As Action(Of Sentencia)) As Boolean
        Return Grabar(Function(t)
                          escribir(t)
                          Return True
                      End Function, False)
    End Function

    ''' <summary>
    ''' Runs escribir in a transaction: what it returns once committed, or fallo when it throws
    ''' (rolled back).
    ''' </summary>
    Public Shared Function Grabar(Of R)(ByVal escribir As Func(Of Sentencia, R), ByVal fallo As R) As R
        Try
            Using t As New Sentencia
                Dim resultado As R = escribir(t)
                t.Confirmar()
                Return resultado
            End Using
        Catch ex As Exception
            Return fallo
        End Try
    End Function

    ''' <summary>
    ''' A code that a screen leaves empty (Nothing, "" or 0, as an unset Tag is) becomes NULL.
    ''' </summary>
    Public Shared Function Nulo(ByVal valor As Object) As Object
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Val(valor & "") = 0 Then Return DBNull.Value
        Return valor
    End Function

    ''' <summary>
    ''' A text that a screen leaves empty becomes NULL; another is trimmed.
    ''' </summary>
    Public Shared Function Texto(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor.Trim = "" Then Return DBNull.Value
        Return valor.Trim
    End Function

    ''' <summary>
    ''' A quantity or amount as the screens hold it (text in the current culture, as TxtMoneda shows
    ''' it, or a number); an empty one is 0.
    ''' </summary>
    Public Shared Function Numero(ByVal valor As Object) As Decimal
        If valor Is Nothing OrElse IsDBNull(valor) OrElse CStr(valor).Trim = "" Then Return 0
        Return CDec(valor)
    End Function
End Class
