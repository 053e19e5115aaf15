' Adds, updates, deletes and reads rows of the Vehiculos table in SQL Server through connections
' obtained from ser.Abrir and handed back to ser.Cerrar. Each write method opens a connection,
' starts a named ReadCommitted transaction, runs one statement, commits, and on any exception
' rolls back and returns False. Optional codes passed as "0" are rewritten to the text "NULL",
' which ValorONulo then turns into a database null. The read methods fill a new DataSet and return
' it; the connection, adapter and DataSet are kept in fields that every call reassigns, so they
' hold only the latest call's objects.
Imports System.Data.SqlClient

Public Class Vehiculos

    Dim sql As String
    Private ReadOnly ser As New BD.ABD
    Private ReadOnly sentFuncion As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Holds the key generated by the latest Insertar call.
    ''' </summary>
    Dim CodVehiculo As Long

    ''' <summary>
    ''' Only the exact text "NULL" becomes DBNull.Value; any other string, including "0", is sent as
    ''' given.
    ''' </summary>
    Private Shared Function ValorONulo(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Returns True once the insert commits and False after any caught failure; the caller receives
    ''' no error detail.
    ''' </summary>
    Public Function Insertar(ByVal NumVehiculo As String, ByVal DesVehiculo As String, ByVal Propiedad As String, ByVal CodChofer As Long, ByVal ChapaNro As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long, ByVal CodModalidad As String, ByVal CodTVehiculo As String, ByVal codprv As String, ByVal marca As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim Cmb As SqlCommand = cnn.CreateCommand
        ' BeginTransaction requires an open connection, so Abrir must return one already opened.
        ' The name given here is what the catch block passes to Rollback.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVehiculo")
        Cmb.Connection = cnn
        Cmb.Transaction = myTrans
        ' The new key is the value Maximo returns for codVehiculo in Vehiculos plus one, so a
        ' returned 41 gives 42.
        CodVehiculo = sentFuncion.Maximo("codVehiculo", "Vehiculos") + 1

        ' A "0" modality, type or supplier code means none; after this rewrite, ValorONulo stores
        ' it as NULL rather than as 0.
        If CodModalidad = "0" Then
            CodModalidad = "NULL"
        End If

        If CodTVehiculo = "0" Then
            CodTVehiculo = "NULL"
        End If

        If codprv = "0" Then
            codprv = "NULL"
        End If

        Try
            sql = ""
            sql = "INSERT INTO Vehiculos (CODVehiculo, NumVehiculo, DesVehiculo,Propiedad, CodChofer, ChapaNro, CodUsuario, CodEmpresa, " & _
                        "FecGra, CODMODALIDADTRANSPORTE, CODTIPOVEHICULO,CODPROVEEDOR,MARCA) " & _
                  "VALUES ( @CodVehiculo, @NumVehiculo, @DesVehiculo, @Propiedad, @CodChofer, " & _
                  "@ChapaNro, @CodUsuario, @CodEmpresa,  GETDATE(), @CodModalidad, @CodTVehiculo, @CodProveedor, @Marca)"

            Cmb.CommandText = sql
            Cmb.Parameters.AddWithValue("@CodVehiculo", CodVehiculo)
            ' If(x, "") sends an empty string instead of Nothing for the text columns.
            Cmb.Parameters.AddWithValue("@NumVehiculo", If(NumVehiculo, ""))
            Cmb.Parameters.AddWithValue("@DesVehiculo", If(DesVehiculo, ""))
            Cmb.Parameters.AddWithValue("@Propiedad", ValorONulo(Propiedad))
            Cmb.Parameters.AddWithValue("@CodChofer", CodChofer)
            Cmb.Parameters.AddWithValue("@ChapaNro", If(ChapaNro, ""))
            Cmb.Parameters.AddWithValue("@CodUsuario", CodUSU)
            Cmb.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
            Cmb.Parameters.AddWithValue("@CodModalidad", ValorONulo(CodModalidad))
            Cmb.Parameters.AddWithValue("@CodTVehiculo", ValorONulo(CodTVehiculo))
            Cmb.Parameters.AddWithValue("@CodProveedor", ValorONulo(codprv))
            Cmb.Parameters.AddWithValue("@Marca", If(marca, ""))
            Cmb.ExecuteNonQuery()
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            ' A SqlException raised by the rollback itself is swallowed, so the caller sees False
            ' either way.
            Try
                myTrans.Rollback("InsertarVehiculo")
            Catch exRoll As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Insertar = False
                End If
            End Try
            Insertar = False
        Finally
            ' Runs on success and on failure, so the connection is handed back even after a
            ' rollback.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by key alone, with no company filter. It reports True even when no row matched,
    ''' because the affected row count is not checked.
    ''' </summary>
    Public Function Eliminar(ByVal codVehiculo As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim Cmb As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVehiculo")
        Cmb.Connection = cnn
        Cmb.Transaction = myTrans
        Try
            sql = ""
            ' The Long key is concatenated into the statement text, so the value 42 yields "WHERE
            ' codVehiculo = 42".
            sql = "DELETE FROM Vehiculos WHERE codVehiculo = " & codVehiculo & ""

            Cmb.CommandText = sql
            Cmb.ExecuteNonQuery()
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarVehiculo")
            Catch exRoll As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Unlike Insertar, modality and type are Long and are written as given, so 0 is stored as 0.
    ''' Only a supplier code of "0" becomes NULL.
    ''' </summary>
    Public Function Modificar(ByVal codVehiculo As Long, ByVal DesVehiculo As String, ByVal Propiedad As String, ByVal CodChofer As Long, ByVal ChapaNro As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long, ByVal CodModalidad As Long, ByVal CodTVehiculo As Long, ByVal codprv As String, ByVal marca As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim Cmb As SqlCommand
        Cmb = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVehiculo")
        Cmb.Connection = cnn
        Cmb.Transaction = myTrans
        If codprv = "0" Then
            codprv = "NULL"
        End If
        Try
            sql = ""
            ' FECGRA is reset to the server time on every update, and NumVehiculo is never changed
            ' here.
            sql = "UPDATE Vehiculos SET " + _
                "DesVehiculo = @DesVehiculo, " + _
                "Propiedad = @Propiedad, " + _
                "CodChofer = @CodChofer, " + _
                "ChapaNro = @ChapaNro, " + _
                "CODUSUARIO = @CodUsuario, " + _
                "FECGRA = GETDATE () , " + _
                "CODMODALIDADTRANSPORTE = @CodModalidad, " + _
                "CODTIPOVEHICULO = @CodTVehiculo, " + _
                "CODPROVEEDOR = @CodProveedor, " + _
                "MARCA = @Marca" + vbCrLf + _
                "WHERE codvehiculo = @CodVehiculo and CodEmpresa = @CodEmpresa "

            Cmb.CommandText = sql
            Cmb.Parameters.AddWithValue("@DesVehiculo", If(DesVehiculo, ""))
            Cmb.Parameters.AddWithValue("@Propiedad", ValorONulo(Propiedad))
            Cmb.Parameters.AddWithValue("@CodChofer", CodChofer)
            Cmb.Parameters.AddWithValue("@ChapaNro", If(ChapaNro, ""))
            Cmb.Parameters.AddWithValue("@CodUsuario", CodUSU)
            Cmb.Parameters.AddWithValue("@CodModalidad", CodModalidad)
            Cmb.Parameters.AddWithValue("@CodTVehiculo", CodTVehiculo)
            Cmb.Parameters.AddWithValue("@CodProveedor", ValorONulo(codprv))
            Cmb.Parameters.AddWithValue("@Marca", If(marca, ""))
            Cmb.Parameters.AddWithValue("@CodVehiculo", codVehiculo)
            Cmb.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
            Cmb.ExecuteNonQuery()
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarVehiculo")
            Catch exRoll As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one table of vehicle codes for the company, ordered by NumVehiculo rather than by
    ''' code.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        sql = "SELECT codVehiculo FROM Vehiculos WHERE CodEmpresa = " & Codigo_De_Empresa & " ORDER BY NumVehiculo"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' This method has no Catch, so a Fill error reaches the caller after the connection is
        ' handed back.
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns at most one row describing the vehicle together with its driver, transport modality,
    ''' vehicle type and supplier.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Vehiculo As Long, ByVal CODEMPRESA As Long) As DataSet
        Try
            cnn = New SqlConnection
            cnn = ser.Abrir()
            da = New SqlDataAdapter
            sql = ""

            ' ISNULL supplies defaults for missing values: 0 for absent codes, '' for absent text,
            ' and 'NO REGISTRA' for an unknown vehicle type.
            sql = " SELECT ISNULL(RTRIM(V.NUMVEHICULO),'') AS NUMVEHICULO, " + vbCrLf + _
                  " RTRIM(V.DESVEHICULO) AS DESVEHICULO, ISNULL(RTRIM(V.CHAPANRO),'') AS CHAPA, " + vbCrLf + _
                  " ISNULL(V.PROPIEDAD,'') AS PROPIEDAD, ISNULL(RTrim(c.CODCHOFER), 0) As CODCHOFER, " + vbCrLf + _
                  " ISNULL(RTrim(c.NUMCHOFER),'') AS NUMCHOFER, ISNULL(RTrim(c.DESCHOFER),'') AS DESCHOFER, " + vbCrLf + _
                  " ISNULL(RTrim(V.CODMODALIDADTRANSPORTE),0) AS MODALIDADTRANSPORTE, ISNULL(RTrim(MT.NUMMODALIDADTRANSPORTE),'') AS NUMMODALIDADTRANSPORTE, " + vbCrLf + _
                  " RTrim(MT.DESMODALIDADTRANSPORTE) As DESMODALIDAD, " + vbCrLf + _
                  " RTrim(V.MARCA) As MARCA, " + vbCrLf + _
                  " ISNULL(V.CODTIPOVEHICULO, 0) As CODTIPOVEHICULO, ISNULL(RTrim(TV.DESTIPOVEHICULO), 'NO REGISTRA') AS DESTIPOVEHICULO,  " + vbCrLf + _
                  " ISNULL(V.CODPROVEEDOR, 0) As CODPROVEEDOR, ISNULL(RTRIM(LTRIM(P.APELLIDO + '' + P.NOMBRE)),'') AS NOMPROVEEDOR, ISNULL(P.NUMPROVEEDOR,'') AS NUMPROVEEDOR " + vbCrLf + _
                  " From VEHICULOS V " + vbCrLf + _
                  " LEFT JOIN CHOFERES C ON V.CODCHOFER = C.CODCHOFER " + vbCrLf + _
                  " LEFT JOIN MODALIDADTRANSPORTE MT ON V.CODMODALIDADTRANSPORTE = MT.CODMODALIDADTRANSPORTE " + vbCrLf + _
                  " Left JOIN TIPOVEHICULO TV ON V.CODTIPOVEHICULO = TV.CODTIPOVEHICULO " + vbCrLf + _
                  " LEFT JOIN PROVEEDOR P ON V.CODPROVEEDOR = P.CODPROVEEDOR " + vbCrLf + _
                  " WHERE  V.CODVEHICULO = " & Codigo_De_Vehiculo & " AND V.CODEMPRESA = " & CODEMPRESA

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            ' On error a message box shows the exception and the method continues, so ds is
            ' returned as the field currently stands: from an earlier call, or Nothing if none has
            ' run.
            MsgBox("Error:" & ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

End Class
