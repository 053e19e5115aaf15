' Stores, updates, deletes and lists purchase managers in ResponsableIxmelix, always scoped to one
' company code. Each write opens the connection through ser, runs one statement in a named
' ReadCommitted transaction, passes the same command to auditoria, then commits. On failure it
' rolls back and returns False. All methods share one connection, command, transaction and adapter
' held in fields, so calls must not overlap.
Imports System.Data.SqlClient


Public Class SentResponsableIxmelix

	Private funcion As New Funcion.Funcion
	Private auditoria As New SentAuditoria.Auditoria

	Private ser As New BD.ABD
	Private sqlc As New SqlConnection
	Private cmd As New SqlCommand
	Private myTrans As SqlTransaction
	Private sql As String
	''' <summary>
	''' Reused by every DsRecorrerCodigo call and returned as the same instance, so a caller's
	''' earlier result is emptied and refilled on the next call.
	''' </summary>
	Private dtCodigo As New DataTable("CODIGO")
	Private dtDescripcion As New DataTable("DESCRIPCION")
	Private dr As SqlDataReader
	Private da As SqlDataAdapter

	Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarResponsable")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' If(codigo, "") below turns Nothing into an empty string, so a null code is stored as
			' an empty key instead of failing.
			sql = "INSERT INTO ResponsableIxmelix(NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE, CODUSUARIO, FECGRA) VALUES(@codigo, " & codEmpresa & ", @descripcion, " & codUsuario & ", GETDATE())"
			cmd.CommandText = sql
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@codigo", If(codigo, ""))
			cmd.Parameters.AddWithValue("@descripcion", If(descripcion, ""))
			cmd.ExecuteNonQuery()
			' Clearing here lets the audit call start from a command with no leftover parameters.
			cmd.Parameters.Clear()


			' The command still carries myTrans, so statements the audit runs through it join this
			' transaction. The flags 1, 0, 0 mark an insert, against 0, 1, 0 for Modificar and 0,
			' 0, 1 for Eliminar.
			auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

			myTrans.Commit()
			Return True
		Catch ex As Exception
			Try
				' If the rollback itself throws, False is still returned, by either branch.
				myTrans.Rollback("InsertarResponsable")
			Catch exr As Exception
				If myTrans.Connection IsNot Nothing Then
					Return False
				End If
			End Try
			Return False
		Finally
			ser.Cerrar(sqlc)
		End Try
	End Function

	Public Function Modificar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarResponsable")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' Only the description, user and timestamp change. A code with no matching row for the
			' company updates nothing and still returns True.
			sql = "UPDATE ResponsableIxmelix SET DESRESPONSABLE = @descripcion, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE()" & _
				  " WHERE NUMRESPONSABLE = @codigo AND CODEMPRESA = " & codEmpresa & " "
			cmd.CommandText = sql
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@descripcion", If(descripcion, ""))
			cmd.Parameters.AddWithValue("@codigo", If(codigo, ""))
			cmd.ExecuteNonQuery()
			cmd.Parameters.Clear()

			auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

			myTrans.Commit()
			Return True
		Catch ex As Exception

			Try
				myTrans.Rollback("ModificarResponsable")
			Catch exr As Exception
				If myTrans.Connection IsNot Nothing Then
					Return False
				End If
			End Try
			' Reached only when the rollback succeeded or the transaction had lost its connection.
			' A rollback failure with the connection still set returns False without the message.
			MsgBox(ex.ToString)
			Return False
		Finally
			ser.Cerrar(sqlc)
		End Try
	End Function

	Public Function Eliminar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarResponsable")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Try
			sql = ""
			' Deleting a code that does not exist affects no rows and still commits and returns
			' True.
			sql = "DELETE FROM ResponsableIxmelix WHERE NUMRESPONSABLE = @codigo AND CODEMPRESA = " & codEmpresa & " "
			cmd.CommandText = sql
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@codigo", If(codigo, ""))
			cmd.ExecuteNonQuery()
			cmd.Parameters.Clear()

			auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

			myTrans.Commit()
			Return True
		Catch ex As Exception

			Try
				myTrans.Rollback("EliminarResponsable")
			Catch exr As Exception
				If myTrans.Connection IsNot Nothing Then
					Return False
				End If
			End Try
			Return False
		Finally
			ser.Cerrar(sqlc)
		End Try

	End Function

#Region "DevuelveDataTable para buscar"
	Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
		dtCodigo.Rows.Clear()
		ser.Abrir(sqlc)
		sql = ""
		sql = "SELECT RTRIM(NUMRESPONSABLE) AS NUMRESPONSABLE FROM ResponsableIxmelix WHERE CODEMPRESA = " & codigo_empresa & ""
		Try
			cmd.Connection = sqlc
			cmd.CommandText = sql
			cmd.Parameters.Clear()
			da = New SqlDataAdapter(cmd)
			da.Fill(dtCodigo)
		Catch ex As Exception
			' Rethrows with the original stack, and Finally still closes the connection.
			Throw
		Finally
			ser.Cerrar(sqlc)
		End Try
		Return dtCodigo
	End Function
    ''' <summary>
    ''' Same reuse rule as DsRecorrerCodigo: dtDescripcion is cleared and refilled on each call. An
    ''' unknown code yields an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_responsable As String, ByVal codigo_empresa As Long) As DataTable
		dtDescripcion.Rows.Clear()
		ser.Abrir(sqlc)
		sql = ""
		sql = "SELECT RTRIM(DESRESPONSABLE) AS DESRESPONSABLE FROM ResponsableIxmelix WHERE NUMRESPONSABLE = @codigo AND CODEMPRESA = " & codigo_empresa & " "
		Try
			cmd.Connection = sqlc
			cmd.CommandText = sql
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@codigo", If(codigo_responsable, ""))
			da = New SqlDataAdapter(cmd)
			da.Fill(dtDescripcion)
		Catch ex As Exception
			Throw
		Finally
			ser.Cerrar(sqlc)
		End Try
		Return dtDescripcion
	End Function

#End Region


End Class
