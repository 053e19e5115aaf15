' Reads and writes DETPC rows, each holding, for one company, branch, machine address (IP) and
' voucher type, a numbering range, the last number used, a printer name, five account codes, a
' discount pair and an active flag. Every write method gets a connection from ser.Abrir and runs
' one statement inside a named ReadCommitted transaction. It then commits and returns True, or
' rolls back and returns False without rethrowing. The check methods read a single 'True'/'False'
' column and close the reader and connection before returning, while Ultimo and UltimoNumero hand
' back an open reader that owns its connection. Connection, reader, command and SQL text live in
' instance fields that each call overwrites, so one instance must not serve two calls at once.
Imports System.Data.SqlClient
Public Class DetPc
    ''' <summary>
    ''' Connection source. The write methods and CargarDetPc reuse this instance, while the check
    ''' methods, Ultimo, UltimoNumero and MaximoDescuento replace it with a fresh BD.ABD before
    ''' opening.
    ''' </summary>
    Dim ser As New BD.ABD
    Private max As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Shared by every method and reassigned on each call. After Ultimo or UltimoNumero it still
    ''' points at the connection owned by the reader they returned.
    ''' </summary>
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Transaction of the current write call. Each write method begins it on the connection from
    ''' ser.Abrir, which must therefore already be open.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Private strFecha As String
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha As DateTime
    Private b As DateTime

    ''' <summary>
    ''' Adds one DETPC row. Company, branch, voucher type, range and last number are written into
    ''' the SQL text, while the IP, printer and account codes go in as parameters. A failed insert
    ''' is reported only as False.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As Long, ByVal Rango2 As Long, ByVal ULTIMO As Long, ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal cuentaventa As String, ByVal cuentacaja As String, ByVal cuentadevolucion As String, ByVal cuentacobranza As String, ByVal cuentaajuste As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The name given here is passed again to Rollback in the Catch block, so the two strings
        ' must stay equal.
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "InsertarDetPc")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' Val reads the leading number, so "" or "abc" gives 0 and becomes the "NULL" marker, and
        ' "12abc" keeps 12. A real account code 0 therefore cannot be stored. CargarDetPc reads
        ' NULL back as 0, so 0 round-trips.
        If Val(cuentaventa) = 0 Then cuentaventa = "NULL"
        If Val(cuentacaja) = 0 Then cuentacaja = "NULL"
        If Val(cuentadevolucion) = 0 Then cuentadevolucion = "NULL"
        If Val(cuentacobranza) = 0 Then cuentacobranza = "NULL"
        If Val(cuentaajuste) = 0 Then cuentaajuste = "NULL"


        Try
            sql = ""
            sql = "INSERT INTO DETPC(CODEMPRESA,CODSUCURSAL, IP,CODCOMPROBANTE, RANGO1, RANGO2,ULTIMO, IMPRESORA, CUENTAVENTA,CUENTACAJA,CUENTADEVOLUCION,CUENTACOBRANZA,CUENTAAJUSTE) VALUES ( " & Codigo_Empresa & ", " & Codigo_Sucursal & ", @IP, " & Codigo_Comprobante & " ," & Rango1 & ", " & Rango2 & "," & ULTIMO & ",@IMPRESORA,@CUENTAVENTA,@CUENTACAJA,@CUENTADEVOLUCION,@CUENTACOBRANZA,@CUENTAAJUSTE)"
            cmd.CommandText = sql
            ' A Nothing IP or printer is stored as an empty string, the same value the other
            ' methods bind when looking rows up with a Nothing IP.
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.Parameters.AddWithValue("@IMPRESORA", If(Impresora, ""))
            ' The marker becomes DBNull; otherwise the Double from Val is sent. IIf evaluates both
            ' branches, but Val("NULL") is just 0, so that is harmless.
            cmd.Parameters.AddWithValue("@CUENTAVENTA", IIf(cuentaventa = "NULL", DBNull.Value, Val(cuentaventa)))
            cmd.Parameters.AddWithValue("@CUENTACAJA", IIf(cuentacaja = "NULL", DBNull.Value, Val(cuentacaja)))
            cmd.Parameters.AddWithValue("@CUENTADEVOLUCION", IIf(cuentadevolucion = "NULL", DBNull.Value, Val(cuentadevolucion)))
            cmd.Parameters.AddWithValue("@CUENTACOBRANZA", IIf(cuentacobranza = "NULL", DBNull.Value, Val(cuentacobranza)))
            cmd.Parameters.AddWithValue("@CUENTAAJUSTE", IIf(cuentaajuste = "NULL", DBNull.Value, Val(cuentaajuste)))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
        ' Undoes the insert. Only a SqlException raised by the rollback itself is absorbed. Any
        ' other exception it raises leaves the method after the Finally block closes the
        ' connection.
        Try 'Intentamos resolver el bloqueo
            myTrans.Rollback("InsertarDetPc")
        Catch ex2 As SqlException
            ' Both paths through this check end in returning False.
            If Not myTrans.Connection Is Nothing Then
                Return False
            End If
        End Try

            Return False
        Finally
            ' Runs after Return True as well, so the connection is closed on success and on
            ' failure.
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' The outer SELECT has no FROM, so it always yields exactly one row. The CASE maps the count
    ''' of matching rows to text. For example, 0 rows gives 'False' and 2 rows give 'True'.
    ''' </summary>
    Function ExisteDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") > 0  then 'True' end as Existe "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            ' Any error while reading is passed on to the caller after the reader and connection
            ' are closed.
            Try
                dr.Read()
                ' Existe is text, not a bit, so the answer is decided by string comparison with
                ' "True".
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            ' Covers a failure in creating the command or in ExecuteReader, which happens before
            ' the inner Try. Otherwise it closes an already closed connection.
            cnn.Close()
        End Try


    End Function
    ''' <summary>
    ''' Deletes every row matching the four keys. It returns True even when no row matched, because
    ''' the affected-row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Function Eliminar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, Codigo_Comprobante As Long) As Boolean
        'Inicia la transacción
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "EliminarDetPc")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM DETPC WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch ex As Exception
        'Nos sucedio una excepcion
        Try 'Intentamos resolver el bloqueo
            myTrans.Rollback("EliminarDetPc")
        Catch ex2 As SqlException
            If Not myTrans.Connection Is Nothing Then
                Return False
            End If
        End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rewrites range, last number, printer and account codes of the rows matching company, branch,
    ''' IP and voucher type. The key columns themselves are never changed. Account strings get the
    ''' same 0-to-NULL conversion as in Insertar, and a match on no rows still returns True.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As Long, ByVal Rango2 As Long, ByVal ultimo As Long, ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal cuentaventa As String, ByVal cuentacaja As String, ByVal cuentadevolucion As String, ByVal cuentacobranza As String, ByVal cuentaajuste As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarPc")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        If Val(cuentaventa) = 0 Then cuentaventa = "NULL"
        If Val(cuentacaja) = 0 Then cuentacaja = "NULL"
        If Val(cuentadevolucion) = 0 Then cuentadevolucion = "NULL"
        If Val(cuentacobranza) = 0 Then cuentacobranza = "NULL"
        If Val(cuentaajuste) = 0 Then cuentaajuste = "NULL"
        Try
            sql = ""
            sql = "UPDATE DETPC SET RANGO1 = " & Rango1 & ", RANGO2 = " & Rango2 & ",ULTIMO = " & ultimo & ", IMPRESORA = @IMPRESORA, CUENTAVENTA = @CUENTAVENTA,CUENTACAJA = @CUENTACAJA,CUENTADEVOLUCION = @CUENTADEVOLUCION,CUENTACOBRANZA = @CUENTACOBRANZA,CUENTAAJUSTE = @CUENTAAJUSTE WHERE IP = @IP And CODEMPRESA = " & Codigo_Empresa & " And CODSUCURSAL = " & Codigo_Sucursal & " And CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@IMPRESORA", If(Impresora, ""))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", IIf(cuentaventa = "NULL", DBNull.Value, Val(cuentaventa)))
            cmd.Parameters.AddWithValue("@CUENTACAJA", IIf(cuentacaja = "NULL", DBNull.Value, Val(cuentacaja)))
            cmd.Parameters.AddWithValue("@CUENTADEVOLUCION", IIf(cuentadevolucion = "NULL", DBNull.Value, Val(cuentadevolucion)))
            cmd.Parameters.AddWithValue("@CUENTACOBRANZA", IIf(cuentacobranza = "NULL", DBNull.Value, Val(cuentacobranza)))
            cmd.Parameters.AddWithValue("@CUENTAAJUSTE", IIf(cuentaajuste = "NULL", DBNull.Value, Val(cuentaajuste)))
            ' SqlClient binds parameters by name, so adding @IP last does not matter even though
            ' it appears at the end of the statement.
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
        Try 'Intentamos resolver el bloqueo
            myTrans.Rollback("ModificarPc")
        Catch ex2 As SqlException
            If Not myTrans.Connection Is Nothing Then
                Return False
            End If
        End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Loads all voucher configurations for one machine at one branch into a single-table DataSet
    ''' for display.
    ''' </summary>
    Public Function CargarDetPc(ByVal Codigo_empresa As Long, ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        Try
            sql = ""
            ' For each of the five accounts the query returns the stored code, with NULL shown as
            ' 0, plus its number and description from PLANCUENTAS of the same company. An empty
            ' string is returned when no plan account matches.
            sql = "SELECT ISNULL(D.CODCOMPROBANTE,0) AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(D.IMPRESORA) AS IMPRESORA, D.RANGO1, D.RANGO2, D.ULTIMO, D.CODSUCURSAL, D.IP, ISNULL(D.CUENTAVENTA,0) AS CUENTAVENTA, ISNULL((SELECT RTRIM(PLA.NUMPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTAVENTA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS NUMPLANCUENTAVENTA, ISNULL((SELECT RTRIM(PLA.DESPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTAVENTA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS DESPLANCUENTAVENTA, ISNULL(D.CUENTACAJA,0) AS CUENTACAJA, "
            sql = sql & "ISNULL((SELECT RTRIM(PLA.NUMPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTACAJA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS NUMPLANCUENTACAJA, ISNULL((SELECT RTRIM(PLA.DESPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTACAJA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS DESPLANCUENTACAJA, ISNULL(D.CUENTADEVOLUCION,0) AS CUENTADEVOLUCION,"
            sql = sql & "ISNULL((SELECT RTRIM(PLA.NUMPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTADEVOLUCION AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS NUMPLANCUENTADEVOLUCION, ISNULL((SELECT RTRIM(PLA.DESPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTADEVOLUCION AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS DESPLANCUENTADEVOLUCION, ISNULL(D.CUENTACOBRANZA,0) AS CUENTACOBRANZA, "
            sql = sql & "ISNULL((SELECT RTRIM(PLA.NUMPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTACOBRANZA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS NUMPLANCUENTACOBRANZA, ISNULL((SELECT RTRIM(PLA.DESPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTACOBRANZA AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS DESPLANCUENTACOBRANZA, ISNULL(D.CUENTAAJUSTE,0) AS CUENTAAJUSTE, "
            sql = sql & "ISNULL((SELECT RTRIM(PLA.NUMPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTAAJUSTE AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS NUMPLANCUENTAAJUSTE, ISNULL((SELECT RTRIM(PLA.DESPLANCUENTA) FROM PLANCUENTAS PLA WHERE PLA.CODPLANCUENTA = D.CUENTAAJUSTE AND PLA.CODEMPRESA = " & Codigo_empresa & "), '') AS DESPLANCUENTAAJUSTE  FROM DETPC D "
            ' The inner join leaves out DETPC rows whose voucher code has no TIPOCOMPROBANTE
            ' entry.
            sql = sql & "INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE "
            sql = sql & "WHERE D.CODEMPRESA = " & Codigo_empresa & " AND D.CODSUCURSAL = " & Codigo_Sucursal & "AND D.IP = @IP"
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            ds = New DataSet
            da.Fill(ds)

        Catch ex As Exception
                ' Shows the error to the user and continues to the Return instead of rethrowing.
                MsgBox(ex.ToString)
            Finally
            cnn.Close()
        End Try

        ' Returns the ds field. If the failure came before New DataSet, this is the DataSet from
        ' an earlier call on this instance, or Nothing on the first call. After that point it may
        ' be empty or partly filled.
        Return ds

    End Function
    ''' <summary>
    ''' Returns last number, range limits and printer for one voucher type, with NULLs turned into 0
    ''' or an empty string. The caller must Read, which gives False when no row exists, and then
    ''' Close the reader. Closing the reader also closes the connection because of CloseConnection.
    ''' </summary>
    Public Function Ultimo(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT isnull(D.ULTIMO,0) AS ULTIMO, isnull(D.RANGO1,0) AS RANGO1, isnull(D.RANGO2,0) AS RANGO2, isnull(RTRIM(D.IMPRESORA),'') AS IMPRESORA FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            Return dr
        Finally


        End Try

    End Function
    ''' <summary>
    ''' Stores the given value as ULTIMO for the matching rows. Nothing here compares it with RANGO1
    ''' or RANGO2, so any limit check belongs to the caller.
    ''' </summary>
    Function ModificarUltimo(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal ultimo As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarUltimoPc")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE DETPC SET ULTIMO = " & ultimo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
        Try 'Intentamos resolver el bloqueo
            myTrans.Rollback("ModificarUltimoPc")
        Catch ex2 As SqlException
            If Not myTrans.Connection Is Nothing Then
                Return False
            End If
        End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Sets the discount pair and records the user code in USUDESCUENTO. The two values travel as
    ''' string parameters, with Nothing sent as an empty string, and the server converts them to the
    ''' column types.
    ''' </summary>
    Function ModificarDescuento(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal descuento As String, ByVal totaldescuento As String, ByVal Codigo_Usuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarDescuento")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE DETPC SET DESCUENTO = @DESCUENTO, TOTALDESCUENTO = @TOTALDESCUENTO, USUDESCUENTO =  " & Codigo_Usuario & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESCUENTO", If(descuento, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(totaldescuento, ""))
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try 'Intentamos resolver el bloqueo
                myTrans.Rollback("ModificarDescuento")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same single-row CASE query as ExisteDetPc, but it counts only rows with activo=1, so an
    ''' existing inactive row gives False.
    ''' </summary>
    Public Function ActivoDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Leaves out the voucher type, so it returns True when any row of this machine at this branch
    ''' and company is active.
    ''' </summary>
    Public Function ActivoDetPc_sincomprobante(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            cnn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Switches the active flag. Deactivating also resets DESCUENTO and TOTALDESCUENTO to 0 and
    ''' clears USUDESCUENTO, while activating touches only ACTIVO.
    ''' </summary>
    Function ModificarActivoDetpc(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Codigo_Usuario As Long, ByVal activo As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarActivoDetpc")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' Only the values 0 and 1 build a statement here.
            Select Case activo

                Case = 0
                    sql = ""
                    ' A positive voucher code limits the update to that voucher type. A value of 0
                    ' or below, for example 0 or -1, updates every row of the machine at that
                    ' branch.
                    If Codigo_Comprobante > 0 Then
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If

                Case = 1
                    sql = ""
                    If Codigo_Comprobante > 0 Then
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If
            End Select


            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try 'Intentamos resolver el bloqueo
                myTrans.Rollback("ModificarActivoDetpc")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as ActivoDetPc_sincomprobante, so both return the same answer for the
    ''' same arguments.
    ''' </summary>
    Public Function ActivoPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns TOTALDESCUENTO for one voucher type, with NULL read as 0, converted to Decimal on
    ''' return. When no row matches, Read returns False and reading the column throws. The Finally
    ''' block still closes the reader and connection.
    ''' </summary>
    Function MaximoDescuento(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT isnull(D.TOTALDESCUENTO,0) AS MAXIMO FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            dr.Read()
            ' The alias is MAXIMO. Lookup by name falls back to a case-insensitive match, so
            ' "maximo" finds it.
            Return dr("maximo")
        Finally
            dr.Close()
            cnn.Close()

        End Try
    End Function

    ''' <summary>
    ''' The reader is returned open; closing it also closes its connection.
    ''' </summary>
    Public Function UltimoNumero(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' Same columns as Ultimo but without the branch filter. If several branches hold a row for
        ' this company, IP and voucher type, the reader yields several rows, and the caller's
        ' first Read takes whichever one the server returns first.
        sql = "SELECT isnull(D.ULTIMO,0) AS ULTIMO, isnull(D.RANGO1,0) AS RANGO1, isnull(D.RANGO2,0) AS RANGO2, isnull(RTRIM(D.IMPRESORA),'') AS IMPRESORA FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            Return dr
        Finally


        End Try

    End Function
End Class
