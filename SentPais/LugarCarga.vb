' Keeps the LUGARCARGA table of loading places, adding, changing, deleting and reading its rows.
' One connection, command and transaction are held in fields and shared by every method, so calls
' on the same instance must not overlap. Each write opens the connection and starts a named
' transaction. It then runs its SQL and records an audit entry through the same command, commits,
' and closes the connection in Finally. The two readers refill reused DataTables.
Imports System.Data.Sql
Imports System.Data.SqlClient

Public Class LugarCarga

	Dim funcion As New Funcion.Funcion
	Dim auditoria As New SentAuditoria.Auditoria
	Dim ser As New BD.ABD
	''' <summary>
	''' These tables are cleared and refilled on each read and returned as the same instance, so a
	''' caller's earlier reference sees the newer rows.
	''' </summary>
	Dim dtCodigo As New DataTable("CODIGO")
	Dim dtDescripcion As New DataTable("DESCRIPCION")
	Dim cmd As New SqlClient.SqlCommand
	Dim sqlc As New SqlClient.SqlConnection
	Dim sql As String

	Dim myTrans As SqlClient.SqlTransaction

	Private dr As SqlDataReader
	Private da As SqlDataAdapter

	Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

		ser.Abrir(sqlc)
		' The transaction name must match the one passed to Rollback below.
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarLugarCarga")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' UPDLOCK and HOLDLOCK keep the MAX read locked until commit, so concurrent inserts
			' take turns instead of getting the same code: with max 7 the new row gets 8, and an
			' empty table gives 1.
			sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
						"SET @CODIGO = (SELECT ISNULL(MAX(CODLUGARCARGA), 0) + 1 FROM LUGARCARGA WITH (UPDLOCK, HOLDLOCK)) " & _
						"INSERT INTO LUGARCARGA(CODLUGARCARGA, NUMLUGARCARGA, DESLUGARCARGA, CODUSUARIO, CODEMPRESA, FECGRA) " & _
						"VALUES(@CODIGO, @NUMLUGARCARGA, @DESLUGARCARGA, " & CStr(codUsuario) & ", " & CStr(codEmpresa) & ", GETDATE() )"

			cmd.Parameters.Clear()
			' A Nothing code or description is stored as an empty string.
			cmd.Parameters.AddWithValue("@NUMLUGARCARGA", If(codigo, ""))
			cmd.Parameters.AddWithValue("@DESLUGARCARGA", If(descripcion, ""))
			cmd.CommandText = sql
			cmd.ExecuteNonQuery()
			' The parameters are cleared so the shared command reaches the audit call with no
			' leftovers.
			cmd.Parameters.Clear()

			' insertar detalle a auditoria
			auditoria.InsertarTabla("Lugar de carga", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
			' The commit comes after the audit call, which runs on the same transaction, so a
			' failure in either rolls back both.
			myTrans.Commit()
			Return True

		Catch ex As Exception
			Try
				' A failed rollback is swallowed and the method still returns False.
				myTrans.Rollback("InsertarLugarCarga")
			Catch r As Exception
				If Not (myTrans.Connection Is Nothing) Then
					Return False
				End If
			End Try
			Return False
		Finally
			' This runs on every path, including after Return True.
			ser.Cerrar(sqlc)
		End Try

	End Function

	Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarLugarCarga")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' Only the description, user and date change; numcodigo is used just for the audit
			' entry.
			sql = "UPDATE LUGARCARGA" & _
						" SET DESLUGARCARGA = @DESLUGARCARGA, CODUSUARIO = " & CStr(codUsuario) & ", FECGRA = GETDATE()" & _
						" WHERE CODLUGARCARGA = " & CStr(codigo) & ""
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@DESLUGARCARGA", If(descripcion, ""))
			cmd.CommandText = sql
			cmd.ExecuteNonQuery()
			cmd.Parameters.Clear()

			' insertar detalle a auditoria
			auditoria.InsertarTabla("Lugar de carga", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
			myTrans.Commit()
			Return True

		Catch ex As Exception
			Try
				myTrans.Rollback("ModificarLugarCarga")
			Catch r As Exception
				If Not (myTrans.Connection Is Nothing) Then
					Return False
				End If
			End Try
			' Unlike the other writes, this one shows the error to the user before returning
			' False.
			MsgBox(ex.ToString)
			Return False

		Finally
			ser.Cerrar(sqlc)
		End Try

	End Function
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLugarCarga")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' The row is matched by its internal code; numcodigo and descripcion feed only the
			' audit entry.
			sql = "DELETE FROM LUGARCARGA WHERE CODLUGARCARGA = " & CStr(codigo) & " "
			cmd.CommandText = sql
			cmd.ExecuteNonQuery()

			' insertar detalle a auditoria
			auditoria.InsertarTabla("Lugar de Carga", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
			myTrans.Commit()
			Return True

		Catch ex As Exception
			Try
				myTrans.Rollback("EliminarLugarCarga")
			Catch r As Exception
				If Not (myTrans.Connection Is Nothing) Then
					Return False
				End If
			End Try
			Return False

		Finally
			ser.Cerrar(sqlc)
		End Try
	End Function
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

		dtCodigo.Rows.Clear()
		ser.Abrir(sqlc)
		sql = ""
		' Despite its name, the parameter filters by company, and this returns every loading-place
		' code of that company.
		sql = "SELECT CODLUGARCARGA FROM LUGARCARGA WHERE CODEMPRESA = " & codigo & ""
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
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

		dtDescripcion.Rows.Clear()
		ser.Abrir(sqlc)
		sql = ""
		' RTRIM strips trailing padding from the stored code and description.
		sql = "SELECT RTRIM(NUMLUGARCARGA) AS NUMLUGARCARGA, RTRIM(DESLUGARCARGA) AS DESLUGARCARGA" & _
					" FROM LUGARCARGA" & _
					" WHERE CODLUGARCARGA = " & CStr(codigo) & ""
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
