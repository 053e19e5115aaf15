' Stores and reads Responsable rows in SQL Server. Insertar, Eliminar and Modificar each open a
' connection from ser, run one parameterized command inside a named ReadCommitted transaction and
' commit it, reporting failure as False after a rollback attempt rather than throwing. The two
' DsRecorrer methods fill a new DataSet through an adapter. All methods reassign the shared cnn,
' sql, da, ds or myTrans fields, so one instance should not serve overlapping calls.
Imports System.Data.SqlClient
Public Class Responsable

    Private sql As String
    ''' <summary>
    ''' ser supplies an already opened connection through Abrir and takes it back through Cerrar,
    ''' which every method calls in its Finally block.
    ''' </summary>
    Private ser As New BD.ABD
    Private sentFuncion As New Funcion.Funcion
    Private cmd As SqlCommand
    Private ds As Data.DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private myTrans As SqlTransaction
    Private CodResponsable As String


#Region "INSERTAR"


    Public Function Insertar(ByVal Codigo_Del_Responsable As String, ByVal Descripcion_Del_Responsable As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand = cnn.CreateCommand

        ' The transaction name given here is the one passed to Rollback in the Catch block, so the
        ' rollback targets this transaction.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarResponsable")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' User and company are Long values concatenated as bare numbers. Code and description
            ' go through parameters, where If(x, "") turns a Nothing argument into an empty
            ' string. FecGra takes the server clock through GETDATE().
            sql = "INSERT INTO Responsable(CodUsuario, CodEmpresa, NumResponsable, DesResponsable, FecGra) VALUES (" & CStr(Codigo_De_Usuario) & ", " & CStr(Codigo_De_Empresa) & ", @NumResponsable, @DesResponsable, GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NumResponsable", If(Codigo_Del_Responsable, ""))
            cmd.Parameters.AddWithValue("@DesResponsable", If(Descripcion_Del_Responsable, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Any exception from the insert or commit lands here. If the rollback itself
                ' raises a SqlException, the method still returns False, whether or not the
                ' connection is still attached.
                myTrans.Rollback("InsertarResponsable")
            Catch exRollback As SqlException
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

#Region "ELIMINAR"

    Public Function Eliminar(ByVal Codigo_Del_Responsable As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarResponsable")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The match is on NumResponsable only, so rows with that code under any company are
            ' deleted. Success is reported even when no row matched.
            sql = "DELETE FROM Responsable WHERE NUMRESPONSABLE = @NumResponsable"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NumResponsable", If(Codigo_Del_Responsable, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarResponsable")
            Catch exRollback As SqlException
                'puede ser necesario revisar la conexión
                ' si algo falla mientras invocaba la
                ' función Rollback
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

#Region "MODIFICAR"

    Public Function Modificar(ByVal Codigo_Del_Responsable As String, ByVal Descripcion_Del_Responsable As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarResponsable")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' This call rewrites the description and stamps the editing user and the server time
            ' on the row matching both code and company. The ExecuteNonQuery row count is ignored,
            ' so an unmatched code still returns True.
            sql = "UPDATE Responsable SET DesResponsable = @DesResponsable, CODUSUARIO = " & CStr(Codigo_De_Usuario) & ", FECGRA = GETDATE () WHERE NUMRESPONSABLE = @NumResponsable and CodEmpresa = " & CStr(Codigo_De_Empresa) & " "

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DesResponsable", If(Descripcion_Del_Responsable, ""))
            cmd.Parameters.AddWithValue("@NumResponsable", If(Codigo_Del_Responsable, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarResponsable")
            Catch exRollback As SqlException
                'puede ser necesario revisar la conexión
                ' si algo falla mientras invocaba la
                ' función Rollback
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

#Region "RECORRERNUMRESPONSABLE"

    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' RTRIM strips trailing spaces, so a stored 'R01   ' comes back as 'R01'. The rows are
        ' sorted by code for the company given.
        sql = "SELECT RTRIM(NUMRESPONSABLE) AS NUMRESPONSABLE FROM Responsable WHERE CodEmpresa = " & CStr(Codigo_De_Empresa) & " ORDER BY NumResponsable"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' Unlike the write methods, a failure in Fill is not caught here. It reaches the caller,
        ' after the Finally block has closed the connection.
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

#End Region

#Region "RECORRERDESCRIPCION"

    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Responsable As String, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' The lookup is by code within one company. An unknown code yields a DataSet whose single
        ' table has no rows rather than Nothing.
        sql = "SELECT RTRIM(DesResponsable) as DesResponsable FROM Responsable WHERE NUMRESPONSABLE = @NumResponsable AND CodEmpresa = " & CStr(Codigo_De_Empresa) & "  "

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@NumResponsable", If(Codigo_De_Responsable, ""))
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

#End Region


End Class
