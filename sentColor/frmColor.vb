' Inserts, updates, deletes and reads rows of the Color table, where a row is picked out by its
' color number together with its company code. Each method gets its connection from ser.Abrir and
' passes it to ser.Cerrar in a Finally block. The three writing methods each run one parameterized
' statement inside a named ReadCommitted transaction and return a Boolean. The two readers return
' a filled DataSet and let exceptions reach the caller.
Imports System.Data.SqlClient
Imports System
Imports Funcion.Funcion

Public Class frmColor

    ''' <summary>
    ''' Every method assigns these fields before using them, so no call depends on values left
    ''' behind by an earlier call.
    ''' </summary>
    Dim sql As String
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim CodColor As String

#Region "GRABAR_COLOR"

    ''' <summary>
    ''' FecGra is set from the server clock by GETDATE, not supplied by the caller. Abrir and
    ''' BeginTransaction run before the Try, so their exceptions propagate to the caller instead of
    ''' producing False.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Del_Color As String, ByVal Descripcion_Del_Color As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cms As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "InsertarColor")
        cms.Connection = cnn
        cms.Transaction = myTrans

        Try
            sql = ""
            sql = "INSERT INTO Color(CodUsuario, CodEmpresa, NumColor, DesColor, FecGra) " & _
                  "VALUES (@CodUsuario, @CodEmpresa, @NumColor, @DesColor, GETDATE())"
            cms.CommandText = sql
            cms.Parameters.AddWithValue("@CodUsuario", Codigo_De_Usuario)
            cms.Parameters.AddWithValue("@CodEmpresa", Codigo_De_Empresa)
            ' If replaces a Nothing argument with an empty string, so each text parameter always
            ' carries a String value.
            cms.Parameters.AddWithValue("@NumColor", If(Codigo_Del_Color, ""))
            cms.Parameters.AddWithValue("@DesColor", If(Descripcion_Del_Color, ""))
            cms.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch e As Exception
            Try
                ' Rolls back using the name given to BeginTransaction. Only a SqlException from
                ' the rollback is caught, and both paths end in False, so the caller cannot tell
                ' whether the rollback succeeded.
                myTrans.Rollback("InsertarColor")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every exit from the Try, including after Return True.
            ser.Cerrar(cnn)
        End Try
    End Function

#End Region

#Region "ELIMINAR_COLOR"

    ''' <summary>
    ''' Both the number and the company must match, so the same color number under another company
    ''' is left alone. The row count from ExecuteNonQuery is ignored, so the function returns True
    ''' even when no row was deleted.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_Del_Color As String, ByVal Codigo_De_Empresa As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cms As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "EliminarColor")
        cms.Connection = cnn
        cms.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM COLOR " & _
                  "WHERE NUMCOLOR = @NumColor AND CodEmpresa = @CodEmpresa"

            cms.CommandText = sql
            cms.Parameters.AddWithValue("@NumColor", If(Codigo_Del_Color, ""))
            cms.Parameters.AddWithValue("@CodEmpresa", Codigo_De_Empresa)
            cms.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch e As Exception
            Try
                myTrans.Rollback("EliminarColor")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

#End Region

#Region "MODIFICAR_COLOR"

    ''' <summary>
    ''' Changes only the description, the user code and FecGra. NumColor and CodEmpresa only select
    ''' the row. If no row matches, the function still returns True.
    ''' </summary>
    Public Function Modificar(ByVal Num_del_Color As String, ByVal Descripcion_Del_Color As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cms As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarColor")
        cms.Connection = cnn
        cms.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE Color SET DesColor = @DesColor, " & _
                  "CODUSUARIO = @CodUsuario, FECGRA = GETDATE () " & _
                  "WHERE NUMCOLOR = @NumColor " & _
                  "and CodEmpresa = @CodEmpresa "

            cms.CommandText = sql
            cms.Parameters.AddWithValue("@DesColor", If(Descripcion_Del_Color, ""))
            cms.Parameters.AddWithValue("@CodUsuario", Codigo_De_Usuario)
            cms.Parameters.AddWithValue("@NumColor", If(Num_del_Color, ""))
            cms.Parameters.AddWithValue("@CodEmpresa", Codigo_De_Empresa)
            cms.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch e As Exception

            Try
                myTrans.Rollback("ModificarColor")
            Catch ex As SqlException

                If myTrans.Connection IsNot Nothing Then

                    Return False

                End If

            End Try

            Return False

        Finally

            ser.Cerrar(cnn)

        End Try
    End Function

#End Region

#Region "Recorrer_Codigo"

    ''' <summary>
    ''' Returns the company's color numbers in the DataSet's first table, with trailing spaces
    ''' removed by RTRIM; a stored value of 'C01   ' comes back as 'C01'. There is no Catch, so a
    ''' failed query reaches the caller after Finally hands the connection to Cerrar.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(NUMCOLOR) AS NUMCOLOR FROM Color " & _
              "WHERE CodEmpresa = @CodEmpresa"

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CodEmpresa", Codigo_De_Empresa)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#End Region

#Region "Recorrer_Descripcion"

    ''' <summary>
    ''' The returned table has no rows when this number and company pair does not exist, so callers
    ''' need to check the row count before reading DesColor.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Color As String, ByVal Codigo_De_Empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(DesColor) as DesColor FROM Color " & _
              "WHERE NUMCOLOR = @NumColor " & _
              "AND CodEmpresa = @CodEmpresa  "

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@NumColor", If(Codigo_De_Color, ""))
            da.SelectCommand.Parameters.AddWithValue("@CodEmpresa", Codigo_De_Empresa)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#End Region

End Class
