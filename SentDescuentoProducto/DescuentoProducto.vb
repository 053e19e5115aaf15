' Adds, changes, deletes and reads product discount rows in the DESCUENTOPRODUCTO table, using
' connections opened by ser.Abrir and closed by ser.Cerrar in a Finally block. Each write method
' opens its own connection and begins a named ReadCommitted transaction. It runs one statement,
' commits and returns True, or rolls back and returns False on any exception. The read methods
' fill a new DataSet with a company-filtered SELECT. The connection, transaction, SQL text,
' adapter and DataSet are instance fields that each call overwrites.
Imports BD.ABD
Imports Funcion.Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Public Class DescuentoProducto
    Private sql As String
    Private ser As New BD.ABD
    Private sentFuncion As New Funcion.Funcion
    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private myTrans As SqlTransaction

    Public Function Insertar(ByVal NUMDESCUENTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODUSUARIO As Long, ByVal CODEMPRESA As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmdt As SqlCommand
        cmdt = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDescuentoProducto")
        cmdt.Connection = cnn
        cmdt.Transaction = myTrans

        Dim cod As Long
        ' The new key is one above what sentFuncion.Maximo returns for CODDESCUENTO; if it returns
        ' 41, the row is inserted with 42.
        cod = sentFuncion.Maximo("CODDESCUENTO ", "DESCUENTOPRODUCTO") + 1

        Try
            sql = ""
            sql = "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CodUsuario, Codempresa, NUMDESCUENTO, FecGra, PORCENTAJEDESCUENTO) VALUES (" & CStr(cod) & ", " & CStr(CODUSUARIO) & ", '" & CStr(CODEMPRESA) & "', @NUMDESCUENTO, GETDATE(), @PORCENTAJEDESCUENTO)"
            cmdt.CommandText = sql
            ' If NUMDESCUENTO is Nothing, it is sent as an empty string, so the parameter still
            ' carries a value.
            cmdt.Parameters.AddWithValue("@NUMDESCUENTO", If(NUMDESCUENTO, ""))
            cmdt.Parameters.AddWithValue("@PORCENTAJEDESCUENTO", PORCENTAJEDESCUENTO)
            cmdt.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback name matches the one given to BeginTransaction.
                myTrans.Rollback("InsertarDescuentoProducto")
            Catch exc As SqlException
                ' Both branches return False, so a failed rollback gives the caller the same
                ' result as a failed insert.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Eliminar(ByVal CODDESCUENTO As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmdt As SqlCommand
        cmdt = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDescuentoProducto")
        cmdt.Connection = cnn
        cmdt.Transaction = myTrans

        Try
            sql = ""
            ' Only the key is filtered here, with no company condition.
            sql = "DELETE FROM DESCUENTOPRODUCTO WHERE CODDESCUENTO = " & CODDESCUENTO & ""
            cmdt.CommandText = sql
            cmdt.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarDescuentoProducto")
            Catch exc As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    Public Function Modificar(ByVal NUMDESCUENTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODUSUARIO As Long, ByVal CODEMPRESA As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmdt As SqlCommand
        cmdt = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDescuentoProducto")
        cmdt.Connection = cnn
        cmdt.Transaction = myTrans

        Try
            sql = ""
            ' Rows are matched by discount number and company, not by CODDESCUENTO. Every row of
            ' that company with that number gets the new percentage, user and timestamp.
            sql = "UPDATE DESCUENTOPRODUCTO SET PORCENTAJEDESCUENTO = @PORCENTAJEDESCUENTO, CODUSUARIO = " & CODUSUARIO & ", FECGRA = GETDATE ()  WHERE NUMDESCUENTO = @NUMDESCUENTO AND CODEMPRESA = " & CODEMPRESA & ""
            cmdt.CommandText = sql
            cmdt.Parameters.AddWithValue("@PORCENTAJEDESCUENTO", PORCENTAJEDESCUENTO)
            ' As in Insertar, a Nothing number becomes an empty string, which matches only rows
            ' stored with an empty number.
            cmdt.Parameters.AddWithValue("@NUMDESCUENTO", If(NUMDESCUENTO, ""))
            cmdt.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarDescuentoProducto")
            Catch exc As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal CODEMPRESA As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' The ascending order lets callers step through one company's discounts by code.
        sql = "SELECT CODDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & CODEMPRESA & " ORDER BY CODDESCUENTO"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' Unlike the write methods, an exception from Fill reaches the caller after the
            ' connection is closed.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal CODDESCUENTO As Long, ByVal CODEMPRESA As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' RTRIM strips trailing padding from both columns, so callers receive the percentage as
        ' trimmed text.
        sql = "SELECT RTRIM(NUMDESCUENTO) AS NUMDESCUENTO, RTRIM(PORCENTAJEDESCUENTO) as PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODDESCUENTO = " & CODDESCUENTO & " AND CodEmpresa = " & CODEMPRESA & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function


End Class
