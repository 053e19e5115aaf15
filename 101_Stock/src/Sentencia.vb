Imports System.Data.SqlClient

''' <summary>
''' The steps that 101's own data classes share. The shared functions run one query on a connection
''' of their own (BD.ABD) and return its rows as a DataSet (table "Table"), a DataTable or a reader
''' that closes its connection. An instance is one transaction: its statements run on one command,
''' Auditar writes the audit row through SentAuditoria on that command, Confirmar commits, and
''' Dispose rolls back what was not committed and closes the connection.
''' Values go as parameters, given in name/value pairs: ("@EMPRESA", codEmpresa, "@NUMERO", numero).
''' Nothing is sent as NULL.
''' </summary>
Friend Class Sentencia
    Implements IDisposable

    ''' <summary>
    ''' The insertar, modificar and eliminar flags of the audit row.
    ''' </summary>
    Public Enum Accion
        Insertar
        Modificar
        Eliminar
    End Enum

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
        Preparar(cmd, sql, valores)
        Return cmd.ExecuteNonQuery()
    End Function

    Public Function Escalar(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Preparar(cmd, sql, valores)
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Rows read inside the transaction, so they include what it has written.
    ''' </summary>
    Public Function Tabla(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Preparar(cmd, sql, valores)
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub Auditar(ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal accion As Accion, ByVal codUsuario As Long, ByVal codEmpresa As Long)
        cmd.Parameters.Clear()
        Dim auditoria As New SentAuditoria.Auditoria
        auditoria.InsertarTabla(tabla, codigo, descripcion, If(accion = Accion.Insertar, 1, 0), If(accion = Accion.Modificar, 1, 0), If(accion = Accion.Eliminar, 1, 0), codUsuario, codEmpresa, cmd)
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

    ''' <summary>
    ''' One statement and its audit row in a transaction: True once committed. A failure is shown
    ''' and rolled back, and gives False.
    ''' </summary>
    Public Shared Function Grabar(ByVal sql As String, ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal accion As Accion, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal ParamArray valores() As Object) As Boolean
        Try
            Using t As New Sentencia
                t.Ejecutar(sql, valores)
                t.Auditar(tabla, codigo, descripcion, accion, codUsuario, codEmpresa)
                t.Confirmar()
            End Using
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes what sqlBorrar names, with the audit row made from the row that sqlFila reads first
    ''' (columns NUMERO, DESCRIPCION, CODUSUARIO and CODEMPRESA: the user and company that saved it
    ''' last). False when there is no such row, or on a failure, which is shown.
    ''' </summary>
    Public Shared Function Borrar(ByVal sqlFila As String, ByVal sqlBorrar As String, ByVal tabla As String, ByVal ParamArray valores() As Object) As Boolean
        Try
            Using t As New Sentencia
                Dim fila As DataTable = t.Tabla(sqlFila, valores)
                If fila.Rows.Count = 0 Then Return False
                t.Ejecutar(sqlBorrar, valores)
                With fila.Rows(0)
                    t.Auditar(tabla, .Item("NUMERO") & "", .Item("DESCRIPCION") & "", Accion.Eliminar, CLng(Val(.Item("CODUSUARIO") & "")), CLng(Val(.Item("CODEMPRESA") & "")))
                End With
                t.Confirmar()
            End Using
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    Public Shared Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As DataSet
        Dim ds As New DataSet
        Llenar(sql, valores, Sub(da) da.Fill(ds))
        Return ds
    End Function

    Public Shared Function ConsultaTabla(ByVal nombre As String, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim dt As New DataTable(nombre)
        Llenar(sql, valores, Sub(da) da.Fill(dt))
        Return dt
    End Function

    ''' <summary>
    ''' The reader closes its connection when it is closed.
    ''' </summary>
    Public Shared Function Lector(ByVal sql As String, ByVal ParamArray valores() As Object) As SqlDataReader
        Dim aux As New BD.ABD
        Dim con As SqlConnection = aux.Abrir()
        Dim comando As New SqlCommand("", con)
        Preparar(comando, sql, valores)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Shared Function Valor(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Dim aux As New BD.ABD
        Dim con As SqlConnection = aux.Abrir()
        Try
            Dim comando As New SqlCommand("", con)
            Preparar(comando, sql, valores)
            Return comando.ExecuteScalar()
        Finally
            aux.Cerrar(con)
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
    ''' A quantity or amount as the screens hold it (text in the current culture, as TxtMoneda shows
    ''' it, or a number); an empty one is 0.
    ''' </summary>
    Public Shared Function Numero(ByVal valor As Object) As Decimal
        If valor Is Nothing OrElse IsDBNull(valor) OrElse CStr(valor).Trim = "" Then Return 0
        Return CDec(valor)
    End Function

    Private Shared Sub Llenar(ByVal sql As String, ByVal valores() As Object, ByVal llenado As Action(Of SqlDataAdapter))
        Dim aux As New BD.ABD
        Dim con As SqlConnection = aux.Abrir()
        Try
            Dim comando As New SqlCommand("", con)
            Preparar(comando, sql, valores)
            Using da As New SqlDataAdapter(comando)
                llenado(da)
            End Using
        Finally
            aux.Cerrar(con)
        End Try
    End Sub

    Private Shared Sub Preparar(ByVal comando As SqlCommand, ByVal sql As String, ByVal valores() As Object)
        comando.CommandText = sql
        comando.Parameters.Clear()
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
        Next
    End Sub
End Class
