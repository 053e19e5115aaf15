' Maintains rows of the Choferes table (drivers) for one company: insert, delete, update, and two
' read queries that return DataSets. Each write method opens a connection through ser.Abrir and
' runs a single statement inside a named ReadCommitted transaction. It commits and returns True on
' success, or rolls back and returns False on any exception. ser.Cerrar is called in Finally on
' every path. The read methods fill a new DataSet and return it.
Imports System.Data
Imports System.Data.SqlClient
Public Class Chofer
    ''' <summary>
    ''' These fields are shared by every method, and each call reassigns them, so a call on an
    ''' instance replaces the connection, transaction, SQL text and adapter left by the previous
    ''' call.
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
    Dim CodChofer As Long

    ''' <summary>
    ''' Builds the new key itself, so the caller supplies no codChofer; that value is stored in the
    ''' CodChofer field after the call.
    ''' </summary>
    Public Function Insertar(ByVal NUMChofer As String, ByVal DESChofer As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long, ByVal cedula As String, ByVal direccion As String, ByVal codProveedor As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cm As SqlCommand = cnn.CreateCommand()
        ' An empty or "0" provider code is turned into the "NULL" marker, which is later sent as
        ' DBNull so the column stays empty.
        If codProveedor = "" Or codProveedor = "0" Then codProveedor = "NULL"
        ' The transaction name passed here must match the one given to Rollback in the Catch block
        ' below.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarChofer")
        cm.Connection = cnn
        cm.Transaction = myTrans
        Try
            ' The key is Maximo's result for codChofer in Choferes plus one; for example, 41 gives
            ' a new row with 42. The lookup goes through sentFuncion, not through cm, so it does
            ' not run under myTrans.
            CodChofer = sentFuncion.Maximo("codChofer", "Choferes") + 1

            sql = ""
            sql = "INSERT INTO Choferes (CODChofer, CodUsuario, CodEmpresa, NumChofer, DesChofer, CEDULA, DIRECCION, CODPROVEEDOR, FecGra) VALUES ( " & CodChofer & ",  " & CodUSU & ", " & CodEmpresa & ", @NumChofer, @DesChofer ,@Cedula,@Direccion, @CodProveedor, GETDATE())"
            cm.CommandText = sql
            ' If(x, "") replaces Nothing with an empty string, so no text column receives a null
            ' from a missing argument.
            cm.Parameters.AddWithValue("@NumChofer", If(NUMChofer, ""))
            cm.Parameters.AddWithValue("@DesChofer", If(DESChofer, ""))
            cm.Parameters.AddWithValue("@Cedula", If(cedula, ""))
            cm.Parameters.AddWithValue("@Direccion", If(direccion, ""))
            cm.Parameters.AddWithValue("@CodProveedor", If(codProveedor = "NULL", CObj(DBNull.Value), codProveedor))
            cm.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception

            ' If Rollback itself throws a SqlException, the method still returns False; any other
            ' exception type from Rollback is not caught here.
            Try
                myTrans.Rollback("InsertarChofer")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Same flow as Insertar but without a provider column, so CODPROVEEDOR is not set by this
    ''' insert.
    ''' </summary>
    Public Function InsertarOriginal(ByVal NUMChofer As String, ByVal DESChofer As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long, ByVal cedula As String, ByVal direccion As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cm As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarChofer")
        cm.Connection = cnn
        cm.Transaction = myTrans
        Try
            CodChofer = sentFuncion.Maximo("codChofer", "Choferes") + 1

            sql = ""
            sql = "INSERT INTO Choferes (CODChofer, CodUsuario, CodEmpresa, NumChofer, DesChofer, CEDULA, DIRECCION, FecGra) VALUES ( " & CodChofer & ",  " & CodUSU & ", " & CodEmpresa & ", @NumChofer, @DesChofer ,@Cedula,@Direccion, GETDATE())"
            cm.CommandText = sql
            cm.Parameters.AddWithValue("@NumChofer", If(NUMChofer, ""))
            cm.Parameters.AddWithValue("@DesChofer", If(DESChofer, ""))
            cm.Parameters.AddWithValue("@Cedula", If(cedula, ""))
            cm.Parameters.AddWithValue("@Direccion", If(direccion, ""))
            cm.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("InsertarChofer")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Deletes by the internal key codChofer; a key that matches no row still commits and returns
    ''' True.
    ''' </summary>
    Public Function Eliminar(ByVal codChofer As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cm As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarChofer")
        cm.Connection = cnn
        cm.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM Choferes WHERE codChofer = " & codChofer & ""

            cm.CommandText = sql
            cm.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarChofer")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Rows are matched by NumChofer together with the company code, not by codChofer, so neither
    ''' NumChofer nor CodEmpresa can be changed through this method.
    ''' </summary>
    Public Function Modificar(ByVal CODPRO As String, ByVal NUMChofer As String, ByVal DESChofer As String, ByVal CodUSU As Long, ByVal Codigo_De_Empresa As Long, ByVal cedula As String, ByVal direccion As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cm As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarChofer")
        cm.Connection = cnn
        cm.Transaction = myTrans
        ' Val yields 0 for "", "0" and any text that does not start with a number, and all of
        ' these clear the provider. For example, "12" stays "12" and is sent as a string
        ' parameter.
        If Val(CODPRO) = 0 Then CODPRO = "NULL"
        Try
            sql = ""
            ' FECGRA is reset to the server time on every update, just as it is on insert.
            sql = "UPDATE Choferes SET DESCHOFER = @DesChofer, CODUSUARIO = " & CodUSU & ", CODPROVEEDOR= @CodProveedor, FECGRA = GETDATE (), CEDULA = @Cedula, DIRECCION =  @Direccion  WHERE NUMCHOFER = @NumChofer and CodEmpresa = " & Codigo_De_Empresa & " "
            cm.CommandText = sql
            cm.Parameters.AddWithValue("@DesChofer", If(DESChofer, ""))
            cm.Parameters.AddWithValue("@CodProveedor", If(CODPRO = "NULL", CObj(DBNull.Value), CODPRO))
            cm.Parameters.AddWithValue("@Cedula", If(cedula, ""))
            cm.Parameters.AddWithValue("@Direccion", If(direccion, ""))
            cm.Parameters.AddWithValue("@NumChofer", If(NUMChofer, ""))
            cm.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarChofer")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Returns only the codChofer values for one company, ordered by driver number, which lets a
    ''' caller step through the drivers in that order.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT codChofer FROM Choferes WHERE CodEmpresa = " & Codigo_De_Empresa & " ORDER BY NumChofer"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        DsRecorrerCodigo = ds

    End Function
    ''' <summary>
    ''' Looks up a single driver by codChofer. RTRIM strips the trailing padding, and ISNULL turns a
    ''' missing cedula or address into an empty string.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Chofer As Long, ByVal CODEMPRESA As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' The LEFT JOIN keeps drivers with no provider, and for those rows both CODPROVEEDOR and
        ' PROVEEDOR come back null.
        sql = " SELECT RTRIM(C.NUMCHOFER) AS NUMCHOFER, RTRIM(C.DESCHOFER) AS DESCHOFER, ISNULL(RTRIM(CEDULA),'') AS CEDULA, ISNULL(RTRIM(C.DIRECCION),'') AS DIRECCION , C.CODPROVEEDOR AS CODPROVEEDOR , P.APELLIDO AS PROVEEDOR FROM CHOFERES C LEFT JOIN PROVEEDOR P ON C.CODPROVEEDOR= P.CODPROVEEDOR WHERE  C.CODCHOFER =  " & Codigo_De_Chofer & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        DsRecorrerDescripcion = ds

    End Function
End Class
