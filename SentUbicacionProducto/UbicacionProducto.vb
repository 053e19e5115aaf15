' Keeps the PRODUCTOSUCURSAL rows that pair a product code with a branch code and hold a location
' text, and reads product and branch data to show alongside them. Each write method opens a
' connection through ser.Abrir, runs one statement inside its own ReadCommitted transaction and
' commits. It returns True on success, or False after trying to roll back on any exception. Every
' path closes the connection through ser.Cerrar. The read methods fill a new DataSet from one
' query and return it. The fields cnn, sql, ds, da, dr and myTrans are shared by all methods and
' reassigned on each call, so they only ever describe the latest call.
Imports System.Data.SqlClient
Imports BD
Imports Funcion
Public Class UbicacionProducto
    Private sql As String
    Private ser As New ABD
    Private sentFuncion As New Funcion.Funcion
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private myTrans As SqlClient.SqlTransaction
    Private CodProducto As String

    ''' <summary>
    ''' Adds one product-branch row with CANTIDAD and STOCKINICIAL set to 0, ULTIMOINVENTARIO set to
    ''' NULL and FECGRA taken from the server clock; a location of Nothing is stored as an empty
    ''' string.
    ''' </summary>
    Public Function Insertar(ByVal CODPRODUCTO As Int64, ByVal CODSUCURSAL As Int64, ByVal UBICACION As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' The name given to the transaction here is the same one passed to Rollback in the Catch
        ' block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarUbicacion")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, UBICACION, FECGRA) VALUES(" & CODPRODUCTO & ", " & CODSUCURSAL & ", 0, 0, NULL, @UBICACION, GETDATE())"
            cmd.CommandText = sql
            ' Only the location goes in as a parameter; the two codes are Int64, so concatenating
            ' them puts plain digits into the SQL text.
            cmd.Parameters.AddWithValue("@UBICACION", If(UBICACION, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself throws a SqlException, the method still ends by returning
                ' False, whether or not the connection is still attached.
                myTrans.Rollback("InsertarUbicacion")
            Catch ex2 As SqlClient.SqlException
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
    ''' Deletes every branch row of the product. It returns True even when no row matched, because
    ''' the count from ExecuteNonQuery is not checked.
    ''' </summary>
    Public Function EliminarTodo(ByVal CODPRODUCTO As Int64) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodo")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPRODUCTO & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodo")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function EliminarUbicacion(ByVal CODPRODUCTO As Int64, ByVal CODSUCURSAL As Int64) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' This reuses the transaction name "EliminarTodo", and the Rollback call below passes the
        ' same name.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodo")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' Removes only the row for this one product and branch; zero affected rows still
            ' counts as success.
            sql = "" : sql = "DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & CODSUCURSAL & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodo")
            Catch ex2 As SqlClient.SqlException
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
    ''' Replaces the location and refreshes FECGRA for one product-branch row. If that row does not
    ''' exist, nothing changes and the method still returns True.
    ''' </summary>
    Public Function Modificar(ByVal CODPRODUCTO As Int64, ByVal CODSUCURSAL As Int64, ByVal UBICACION As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarUbicacion")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "UPDATE PRODUCTOSUCURSAL SET UBICACION = @UBICACION, FECGRA = GETDATE () WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & CODSUCURSAL & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@UBICACION", If(UBICACION, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarUbicacion")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function ExisteUbicacion(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Int64, ByVal Codigo_Empresa As Int64) As Boolean

        ' Replaces the shared ABD instance before opening, so later calls on this object use the
        ' new one.
        ser = New ABD
        cnn = ser.Abrir()
        sql = "" : sql = "SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = " & Codigo_Sucursal & "" & ""
        With cmd
            ' An exception from ExecuteReader is not caught here; it propagates after the outer
            ' Finally closes the connection.
            Try : cmd = New SqlCommand(sql, cnn) : cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, "")) : dr = cmd.ExecuteReader()
            Try : dr.Read()
                ' HasRows is True once the query matched at least one row. An error while reading
                ' falls into the empty Catch, and the function then ends with no Return, giving
                ' False, the Boolean default.
                If CBool(dr.HasRows) = False Then : Return False : End If
                Return True
            Catch
            Finally : dr.Close() : End Try
            Finally : ser.Cerrar(cnn) : End Try
        End With

    End Function

    ''' <summary>
    ''' Returns the product codes of one company in the DataSet's first table, which SqlDataAdapter
    ''' names "Table". Errors from Fill propagate after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal empcodigo As Int64) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlClient.SqlDataAdapter
        sql = "" : sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & empcodigo & "" & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_producto As Int64, ByVal empcodigo As Int64) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlClient.SqlDataAdapter
        ' RTRIM strips trailing spaces from the description and barcode, so callers get them
        ' without padding.
        sql = "" : sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA FROM PRODUCTOS WHERE CODPRODUCTO = " & codigo_producto & "" & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    Public Function DsRecorrerUbicacion(ByVal codigo_producto As Int64, ByVal empcodigo As Int64) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlClient.SqlDataAdapter
        ' The WHERE clause joins SUCURSAL to PRODUCTOSUCURSAL, so only branches that already have
        ' a row for this product appear, each with its trimmed number and location.
        sql = "" : sql = "SELECT S.CODSUCURSAL AS CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL AS DESSUCURSAL, RTRIM(PS.UBICACION) AS UBICACION FROM SUCURSAL S, PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND PS.CODPRODUCTO = " & codigo_producto & " ORDER BY PS.CODPRODUCTO"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

End Class
