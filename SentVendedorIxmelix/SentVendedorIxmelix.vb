' Reads and writes seller rows of the VendedorIxmelix table through one SqlConnection and one
' SqlCommand created in the constructor. Each write follows the same path: open through ser.Abrir,
' start a named transaction, run one statement, hand the command to auditoria.InsertarTabla, then
' commit, or roll back on error. ser.Cerrar always runs in Finally. The two DsRecorrer readers
' fill and return DataTable fields of this instance, so every caller receives the same table
' objects.
Imports System.Data.SqlClient

''' <summary>
''' Data access for VendedorIxmelix. Every method reuses the same connection, command and result
''' tables held in these fields. Each write runs in its own named transaction together with its
''' audit entry.
''' </summary>
Public Class SentVendedorIxmelix
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' This table and dtDescripcion are cleared and refilled on each call, so a table returned
    ''' earlier loses its rows when the same method runs again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Turns the text NULL, in any letter case and with any surrounding spaces, into DBNull.Value.
    ''' Nothing becomes an empty string, and any other text passes through unchanged, so " null "
    ''' gives DBNull and "5" stays "5".
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As Object
        If UCase(Trim(valor)) = "NULL" Then
            Return DBNull.Value
        End If
        Return If(valor, "")
    End Function

    ''' <summary>
    ''' Returns True only after the commit succeeds. Any exception inside the Try gives False, but
    ''' an exception from ser.Abrir or BeginTransaction happens outside the Try and reaches the
    ''' caller.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal nrocedula As String, ByVal descripcion As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal Usuario As String, ByVal supervisor As String, ByVal porcentaje As String, ByVal realizadescuento As Integer, ByVal estado As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal porcentajeOferta As String) As Boolean
        Dim codSupervisor As String = ""
        ser.Abrir(sqlc)
        ' A value of "0" means no user, and ValorSql later turns the "NULL" marker into a database
        ' null. An empty porcentaje or porcentajeOferta stays an empty string here.
        If Usuario = "0" Then
            Usuario = "NULL"
        End If
        If supervisor = "0" Then
            codSupervisor = "NULL"
        Else
            codSupervisor = supervisor
        End If

        ' BeginTransaction needs an open connection, so ser.Abrir must run first. The name given
        ' here is the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new CODVENDEDOR is the largest existing key plus one: an empty table gives 0 + 1
            ' = 1, and a maximum of 41 gives 42. UPDLOCK and HOLDLOCK keep that range locked until
            ' the transaction ends, so concurrent inserts wait instead of reading the same
            ' maximum. The codigo argument is stored as NUMVENDEDOR, not as the key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODVENDEDOR), 0) + 1 FROM VendedorIxmelix WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO VendedorIxmelix(CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, DIRECCION, TELEFONO, CELULAR, USUARIO , " & _
            "CODSUPERVISOR,CEDULA,PORCENCOMI,TIENEDESCUENTO,ESTADOVENDEDOR,CODUSUARIO, CODEMPRESA, FECGRA, PORCENCOMIOFERTA) " & _
            "VALUES(@CODIGO, @NUMVENDEDOR, @DESVENDEDOR, @DIRECCION, @TELEFONO, @CELULAR, @USUARIO, @CODSUPERVISOR, @CEDULA, @PORCENCOMI, @TIENEDESCUENTO, @ESTADOVENDEDOR, @CODUSUARIO, @CODEMPRESA, GETDATE(), @PORCENCOMIOFERTA)"

            cmd.CommandText = sql
            ' The command is shared by every method, so parameters from an earlier call have to be
            ' removed before new ones are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMVENDEDOR", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESVENDEDOR", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@USUARIO", ValorSql(Usuario))
            cmd.Parameters.AddWithValue("@CODSUPERVISOR", ValorSql(codSupervisor))
            cmd.Parameters.AddWithValue("@CEDULA", If(nrocedula, ""))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorSql(porcentaje))
            cmd.Parameters.AddWithValue("@TIENEDESCUENTO", realizadescuento)
            cmd.Parameters.AddWithValue("@ESTADOVENDEDOR", estado)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@PORCENCOMIOFERTA", ValorSql(porcentajeOferta))
            cmd.ExecuteNonQuery()
            ' The same command goes to the audit call next, so it starts with no parameters.
            cmd.Parameters.Clear()

            'Vendedor,    tabla	
            auditoria.InsertarTabla("Vendedor", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            ' When the rollback itself throws, the method still ends with False.
            Try
                myTrans.Rollback("InsertarVendedor")
            Catch ex2 As Exception
                If (Not (myTrans.Connection Is Nothing)) Then
                    Insertar = False
                End If
            End Try
            Insertar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' codigo selects the row through CODVENDEDOR, while numcodigo is only the name recorded in the
    ''' audit entry. If no row matches, the update changes nothing, yet the commit still happens and
    ''' the method returns True.
    ''' </summary>
    Public Function Modificar(ByVal codigo As String, ByVal numcodigo As String, ByVal nrocedula As String, ByVal descripcion As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal Usuario As String, ByVal supervisor As String, ByVal porcentaje As String, ByVal realizadescuento As Integer, ByVal estado As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal porcentajeOferta As String) As Boolean

        Dim codSupervisor As String = ""
        Dim sUsuario As String = ""
        ser.Abrir(sqlc)
        If Usuario = "0" Then
            sUsuario = "NULL"
        Else
            sUsuario = Usuario
        End If
        If supervisor = "0" Then
            codSupervisor = "NULL"
        Else
            codSupervisor = supervisor
        End If
        ' Unlike Insertar, an empty porcentajeOferta is stored as a database null here.
        If porcentajeOferta = "" Then
            porcentajeOferta = "NULL"
        End If
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE VendedorIxmelix SET DESVENDEDOR = @DESVENDEDOR, CODUSUARIO = @CODUSUARIO" & _
                  ", DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, CELULAR = @CELULAR,CEDULA=@CEDULA" & _
                   ", USUARIO = @USUARIO, CODSUPERVISOR = @CODSUPERVISOR" & _
                  ", FECGRA = GETDATE(), " & _
                  "PORCENCOMI = @PORCENCOMI, " & _
                  "TIENEDESCUENTO = @TIENEDESCUENTO, " & _
                  "ESTADOVENDEDOR = @ESTADOVENDEDOR, PORCENCOMIOFERTA = @PORCENCOMIOFERTA" & _
                  " WHERE CODVENDEDOR = @CODVENDEDOR"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESVENDEDOR", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@CEDULA", If(nrocedula, ""))
            cmd.Parameters.AddWithValue("@USUARIO", ValorSql(sUsuario))
            cmd.Parameters.AddWithValue("@CODSUPERVISOR", ValorSql(codSupervisor))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorSql(porcentaje))
            cmd.Parameters.AddWithValue("@TIENEDESCUENTO", realizadescuento)
            cmd.Parameters.AddWithValue("@ESTADOVENDEDOR", estado)
            cmd.Parameters.AddWithValue("@PORCENCOMIOFERTA", ValorSql(porcentajeOferta))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", If(codigo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'Metodo, nombre_tabla, nombre_registro, Ins, Upd, Del, cmd)
            auditoria.InsertarTabla("Vendedor", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarVendedor")
            Catch ex2 As Exception
                If (Not (myTrans.Connection Is Nothing)) Then
                    Modificar = False
                    ' If the rollback fails while the transaction still holds a connection, the
                    ' method returns False without showing a message. Finally still closes the
                    ' connection.
                    Exit Function
                End If
            End Try
            ' A message box shows the error only when the rollback succeeded.
            MsgBox(ex.ToString)
            Modificar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo is the numeric CODVENDEDOR and goes straight into the SQL text. If no row matches,
    ''' nothing is deleted, but the audit entry is still written and the method returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM VendedorIxmelix WHERE CODVENDEDOR = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Metodo, nombre_tabla, nombre_registro, Ins, Upd, Del, cmd)
            auditoria.InsertarTabla("Vendedor", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarVendedor")
            Catch ex2 As Exception
                If (Not (myTrans.Connection Is Nothing)) Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' The rows are cleared before the query runs, so when the query fails the method returns
        ' an empty table, or only the rows loaded before the failure. No error is reported.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Here codigo is a company code: the query lists every seller key that belongs to that
        ' company.
        sql = "SELECT CODVENDEDOR FROM VendedorIxmelix WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerCodigo = dtCodigo
    End Function

    ''' <summary>
    ''' Here codigo is a seller key (CODVENDEDOR), so the table holds at most that seller's row.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT OUTER JOINs keep a seller who has no user or supervisor. In that case USUARIO
        ' and CODSUPERVISOR come back as 0 and the names as empty strings. RTRIM strips trailing
        ' padding, and a null commission reads as 0.
        sql = " SELECT RTRIM(V.NUMVENDEDOR)AS NUMVENDEDOR, RTRIM(V.DESVENDEDOR)AS DESVENDEDOR, " & _
              " RTRIM(V.CEDULA)AS CEDULA, " & _
              " RTRIM(V.DIRECCION)AS DIRECCION, RTRIM(V.TELEFONO)AS TELEFONO, " & _
              " RTRIM(V.CELULAR)AS CELULAR, " & _
              " ISNULL(U.CODUSUARIO,0) AS USUARIO, " & _
              " ISNULL(RTRIM(U.DESUSUARIO),'') AS DESUSUARIO, " & _
              " ISNULL(V.CODSUPERVISOR,0) AS CODSUPERVISOR, " & _
              " ISNULL(RTRIM(SV.NUMSUPERVISOR),'')  AS NUMSUPERVISOR, " & _
              " ISNULL(RTRIM(SV.DESCRIPCION),'') AS DESSUPERVISOR, " & _
              " V.ESTADOVENDEDOR,isnull(V.PORCENCOMI,0) as PORCENCOMI," & _
              " V.TIENEDESCUENTO, " & _
              " ISNULL(V.PORCENCOMIOFERTA,0) as PORCENCOMIOFERTA " & _
              " FROM VendedorIxmelix V " & _
              " LEFT OUTER JOIN " & _
              " USUARIO U ON " & _
              " V.USUARIO = U.CODUSUARIO " & _
              " LEFT OUTER JOIN SUPERVISORVENTA SV ON SV.CODSUPERVISOR = V.CODSUPERVISOR " & _
              " WHERE CODVENDEDOR = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Errors are shown in a message box, and the table is returned anyway, possibly
            ' without rows.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerDescripcion = dtDescripcion
    End Function

End Class
