' Keeps a per-company list of PRECIOPrioridad rows, each holding an ORDEN position, and reads it
' back. Insertar and Modificar each run inside one transaction. When a row's position changes,
' they first shift the other rows of the same company so the positions stay contiguous, and only
' then write the row itself. Each method opens its own connection through ser.Abrir and releases
' it through ser.Cerrar, but reuses class-level fields such as cnn, sql, myTrans and strFecha.
' Because of those shared fields, one instance should not run two calls at once.
Imports BD
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient

Public Class PrecioPrioridad

    ''' <summary>
    ''' Holds the SQL text of the current call and is overwritten by every method.
    ''' </summary>
    Dim sql As String
    'Instanciamos un objeto de la clase ABD
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    ''' <summary>
    ''' Used by Eliminar and NuevoRegistro; Insertar and Modificar declare a local cmd that hides
    ''' this field.
    ''' </summary>
    Dim cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection

    'myTrans nos permitira crear una transaccion con la base de datos
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Culture used when the current time is turned into the text stored in FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date


    ''' <summary>
    ''' Returns the new CODPrioridad on success and 0 on any failure. The codPrioridad argument is
    ''' ignored and replaced by the next free code.
    ''' </summary>
    Public Function Insertar(ByVal codPrioridad As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numPrioridad As String, ByVal desPrioridad As String, ByVal orden As Integer, ByVal ordenant As Integer) As Integer
        Dim rows As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand()

        codPrioridad = max.MaximoMas1("CODPrioridad", "PRECIOPrioridad", cnn)

        'Si la tabla esta vacia y da cero el maximo+1, inicializamos con 1
        If codPrioridad = 0 Then
            codPrioridad = 1
        End If

        ' Takes the current time through the es-PY culture; the resulting string is written into
        ' FECGRA.
        b = Date.Parse(Now, formato)
        strFecha = b


        ' The shift UPDATE and the INSERT share this transaction, so a failed insert also undoes
        ' the position shift.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PrecioPrioridadInsertar")
        cmd.Connection = cnn

        cmd.Transaction = myTrans

        Try


            ' Moving up from ordenant 5 to orden 2 turns rows at ORDEN 2, 3 and 4 of that company
            ' into 3, 4 and 5, which frees slot 2. When ordenant is not greater than orden, no
            ' shift runs.
            If ordenant > orden Then
                sql = ""
                sql = "UPDATE PRECIOPrioridad SET ORDEN = ORDEN+1 WHERE ORDEN >= " & orden & " and ORDEN < " & ordenant & " AND CODEMPRESA = @codEmpresaOrden "
                cmd.CommandText = sql
                ' The name differs from @codEmpresa because the same command keeps its parameters
                ' for the INSERT below.
                cmd.Parameters.AddWithValue("@codEmpresaOrden", If(codEmpresa, ""))
                rows = cmd.ExecuteNonQuery()
            End If
            sql = ""
            sql = "INSERT INTO PRECIOPrioridad(" & _
                                                "CODPrioridad" & _
                                                ", CODUSUARIO" & _
                                                ", CODEMPRESA" & _
                                                ", NUMPrioridad" & _
                                                ", DESPrioridad" & _
                                                ", ORDEN" & _
                                                ", FECGRA" & _
                                                ") " & _
                    "VALUES( '" & codPrioridad & _
                            "', '" & codUsuario & _
                            "', @codEmpresa" & _
                            ", @numPrioridad" & _
                            ", @desPrioridad" & _
                            ", " & orden & _
                            ",'" & strFecha & _
                            "')"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@codEmpresa", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@numPrioridad", If(numPrioridad, ""))
            cmd.Parameters.AddWithValue("@desPrioridad", If(desPrioridad, ""))
            'Asignaremos un valor a la variable rows indicanbdonos asi la cantidad de filas afectadas
            rows = cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return codPrioridad
        Catch ex As Exception
            Try
                ' If the rollback itself raises a SqlException, both paths still end by returning
                ' 0.
                myTrans.Rollback("PrecioPrioridadInsertar")
            Catch exr As SqlException

                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            'Cerramos la coneccion
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns True whenever no exception occurs, even if no row matched. The key is trimmed before
    ''' binding.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        Dim rows As Integer

        cnn = ser.Abrir

        sql = ""

        Try
            sql = "DELETE FROM PRECIOPrioridad WHERE CODPrioridad = @codPrioridad"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codPrioridad", valor_de_la_clave_primaria.Trim)
            rows = cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Unlike Insertar, this takes no company argument. The company used to bound the shift is read
    ''' from the row being edited.
    ''' </summary>
    Public Function Modificar(ByVal codPrioridad As Integer, ByVal codUsuario As Integer, ByVal numPrioridad As String, ByVal desPrioridad As String, ByVal orden As Integer, ByVal ordenant As Integer) As Boolean
        Dim rows As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand()

        b = Date.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PrecioPrioridadModificar")
        cmd.Connection = cnn

        cmd.Transaction = myTrans

        Try

            ' The row's code is bound once and reused by whichever shift runs.
            If ordenant <> orden Then
                cmd.Parameters.AddWithValue("@codPrioridadOrden", codPrioridad)
                If ordenant < orden Then
                    sql = ""
                    ' Moving down from ordenant 2 to orden 5 turns ORDEN 3, 4 and 5 into 2, 3 and
                    ' 4. This fills the old slot and frees slot 5.
                    sql = "UPDATE PRECIOPrioridad SET ORDEN = ORDEN-1 WHERE ORDEN > " & ordenant & " and ORDEN <= " & orden & " AND CODEMPRESA = (SELECT CODEMPRESA FROM PRECIOPrioridad WHERE CODPrioridad = @codPrioridadOrden) "
                    cmd.CommandText = sql
                    rows = cmd.ExecuteNonQuery()
                Else
                    sql = ""
                    ' Moving up from ordenant 5 to orden 2 turns ORDEN 2, 3 and 4 into 3, 4 and 5.
                    sql = "UPDATE PRECIOPrioridad SET ORDEN = ORDEN+1 WHERE ORDEN >= " & orden & " and ORDEN < " & ordenant & " AND CODEMPRESA = (SELECT CODEMPRESA FROM PRECIOPrioridad WHERE CODPrioridad = @codPrioridadOrden) "
                    cmd.CommandText = sql
                    rows = cmd.ExecuteNonQuery()
                End If
            End If

            sql = ""
            ' Runs after the shift, so the edited row lands in the slot just freed. It stays in
            ' the same transaction.
            sql = "UPDATE PRECIOPrioridad SET CODUSUARIO = '" & codUsuario & _
            "', DESPrioridad = @desPrioridad" & _
            ", FECGRA = '" & strFecha & _
            "', ORDEN = " & orden & _
            " WHERE CODPrioridad = '" & codPrioridad & _
            "'"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@desPrioridad", If(desPrioridad, ""))
            'Asignaremos un valor a la variable rows indicanbdonos asi la cantidad de filas afectadas
            rows = cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("PrecioPrioridadModificar")
            Catch exr As SqlException

                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            'Cerramos la coneccion
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns every CODPrioridad of one company. The connection is closed once Fill has copied the
    ''' rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODPrioridad FROM PRECIOPrioridad WHERE CODEMPRESA = " & cod_empresa & "" & "", cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Looks up one row by code and company. RTRIM removes trailing blanks from the two text
    ''' columns.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT RTRIM(V.DESPrioridad) AS DESPrioridad, RTRIM(V.NUMPrioridad) AS NUMPrioridad, V.ORDEN " & _
                                "FROM PrecioPrioridad V " & _
                                "WHERE V.CODPrioridad = " & codigo_de_busqueda & " " & _
                                "AND V.CODEMPRESA = " & cod_empresa & " " _
                                , cnn)
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Gives the next ORDEN for a company. For example, a highest ORDEN of 7 gives 8.
    ''' </summary>
    Public Function NuevoRegistro(ByVal codigo_empresa As Long) As Long
        Dim max As Long = 1
        ' Replaces the shared ser instance before opening the connection.
        ser = New ABD
        cnn = ser.Abrir

        sql = "SELECT MAX(ORDEN) AS maximo FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & codigo_empresa & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Try
                dr.Read()
                ' MAX returns NULL when the company has no rows. Adding 1 then throws, and the
                ' Catch returns the default 1.
                max = dr.Item("maximo") + 1
                Return max
            Catch
                Return max
            Finally
                ' Runs on both the success and the fallback path, so the reader and the connection
                ' are released either way.
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
        End Try
    End Function

End Class 'PrecioPrioridad
