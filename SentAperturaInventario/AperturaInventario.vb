' Records inventory openings and closings in the APERTURACIERREINVENTARIO table and reads them
' back. Each write method opens the shared connection and starts a serializable transaction. It
' then runs its SQL through the one shared command, passes that command to the audit call and
' commits. Any exception rolls back and returns False, and Finally always closes the connection.
' The read methods refill class-level DataTables that are cleared and returned again on every
' call, so an earlier result changes when the method is called again.
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria
Imports System.Data.SqlClient
Public Class AperturaInventario
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Connection, command, transaction and SQL text are fields shared by every method, so calls on
    ''' one instance must not overlap.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' These tables live as long as the instance; each read method clears its table and returns
    ''' that same object instead of a new one.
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
    ''' Creates an opening whose code and number are both MAX+1 over the whole table, or 1 when the
    ''' table is empty; for example, a current maximum of 7 gives 8. In the same batch, it assigns
    ''' that code to every transfer not yet linked to an opening.
    ''' </summary>
    Public Function Insertar(ByVal codigoSucursal As Int64, ByVal FechaInicio As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "InsertarAperturaInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'creando la sentencia sql
            sql = ""
            'DEFINIENDO EL CODIGO DE LA APERTURA DEL INVENTARIO
            sql = "DECLARE @CODIGO AS NUMERIC(9) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODINVENTARIOAPERTURA), 0) + 1 FROM APERTURACIERREINVENTARIO) " & _
                  "INSERT INTO APERTURACIERREINVENTARIO(CODINVENTARIOAPERTURA, NUMINVENTARIOAPERTURA, CODSUCURSAL, CODUSUARIO, " & _
                  "CODEMPRESA, FECGRA, FECHAINICIO) " & _
                  "VALUES(@CODIGO, @CODIGO, " & CStr(codigoSucursal) & ", " & CStr(codUsuario) & ", " & _
                            CStr(codEmpresa) & ", GETDATE(), @FECHAINICIO )" & vbCrLf
            'ACTUALIZANDO LAS TRANSFERENCIAS MENORES A LA FECHA DE INICIO
            sql += "UPDATE TRANSFERENCIAINVENTARIO SET CODINVENTARIOAPERTURA = @CODIGO " & _
                   "WHERE CODINVENTARIOAPERTURA IS NULL "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing date is sent as an empty string so the parameter always has a value;
            ' @CODIGO is declared inside the batch, so the INSERT and UPDATE use the same code.
            cmd.Parameters.AddWithValue("@FECHAINICIO", If(FechaInicio, ""))
            cmd.ExecuteNonQuery()
            'insertar en auditoria
            auditoria.InsertarTabla("AperturaCierreInventario", CStr(codigoSucursal), "Fecha Inicio: " & FechaInicio, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarAperturaInventario")
            Catch
                ' When the rollback itself fails, both branches still end in returning False.
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Closes an opening by setting FECHAFIN on the row with the given code; numcodigo only serves
    ''' as the audit key, and flags 0,1,0 mark an update.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Int64, ByVal numcodigo As String, ByVal FechaFin As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "ModificarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'creando la sentencia sql
            sql = ""
            'actualizar cuando se define el cierre del inventario
            sql = "UPDATE APERTURACIERREINVENTARIO " & _
                  "SET FECHAFIN = @FECHAFIN " & _
                  "WHERE CODINVENTARIOAPERTURA = " & CStr(codigo) & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFIN", If(FechaFin, ""))
            cmd.ExecuteNonQuery()
            'insertar en auditoria
            auditoria.InsertarTabla("AperturaCierreInventario", numcodigo, "Fecha Fin: " & FechaFin, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPais")
            Catch
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If

            End Try
            ' Unlike the other write methods, this one shows the full exception to the user before
            ' returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Deletes the opening row by code; transfers that Insertar linked to this code are left
    ''' unchanged here. The audit entry uses numcodigo as both key and text, with flags 0,0,1 for a
    ''' delete.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Int64, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "EliminarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'eliminar la apertura del inventario
            sql = ""
            sql = "DELETE FROM APERTURACIERREINVENTARIO WHERE CODINVENTARIOAPERTURA = " & CStr(codigo) & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'insertar en auditoria
            auditoria.InsertarTabla("AperturaCierreInventario", numcodigo, numcodigo, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPais")
            Catch
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If

            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Lists the codes of every opening belonging to the company passed as codigo, which is matched
    ''' against CODEMPRESA.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Int64) As System.Data.DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        'creando la sentencia sql
        sql = ""
        'obteniendo los ultimos codigos
        sql = "SELECT CODINVENTARIOAPERTURA FROM APERTURACIERREINVENTARIO WHERE CODEMPRESA = " & CStr(codigo) & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the single opening with this code, with dates in dd/mm/yyyy form (style 103) and a
    ''' missing end date as an empty string, so an inventory still open shows FECHAFIN blank.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Int64) As System.Data.DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        'creando la sentencia sql
        sql = ""
        'obteniendo los datos de la apertura
        sql = "SELECT RTRIM(NUMINVENTARIOAPERTURA) AS NUMINVENTARIOAPERTURA, CODSUCURSAL, CONVERT(VARCHAR(10),FECHAINICIO,103) AS FECHAINICIO, ISNULL(CONVERT(VARCHAR(10),FECHAFIN,103),'') AS FECHAFIN " & _
                " FROM APERTURACIERREINVENTARIO WHERE CODINVENTARIOAPERTURA = " & CStr(codigo) & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
