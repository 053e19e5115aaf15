' Reads and writes rows of the DETPC table, each keyed by company, branch, an IP string and a
' voucher code, holding number ranges, last used number, printer, validity date, stamp number,
' discount, commission and an active flag. Every method opens a connection through the ABD object
' in ser and builds one SQL statement, with numbers and dates joined into the text and strings
' passed as parameters. Most methods hand the connection back through ser.Cerrar in a Finally
' block, while Ultimo leaves it open behind the reader it returns. Write methods run their
' statement in a named ReadCommitted transaction and turn a failing statement into a False result.
' Connection, command, reader, SQL text and transaction live in fields shared by all methods, so
' each call overwrites what the last one left and one instance must not run two calls at the same
' time.
Imports BD

Public Class DetPc

    ''' <summary>
    ''' ser supplies connections through Abrir and takes them back through Cerrar. Several read
    ''' methods replace it with a fresh ABD, and Ultimo may replace it with the caller's instance,
    ''' which later calls on this object then keep using.
    ''' </summary>
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Each write method begins this transaction before its Try, so a failure while opening the
    ''' connection or starting the transaction reaches the caller as an exception, not as a False
    ''' result.
    ''' </summary>
    Dim myTrans As System.Data.SqlClient.SqlTransaction
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

#Region "Insertar detalle pc"
    ''' <summary>
    ''' Inserts one DETPC row in its own transaction and returns True once it is committed.
    ''' </summary>
    Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long,
                      ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long,
                      ByVal Rango1 As Long, ByVal Rango2 As Long, ByVal ULTIMO As Long,
                      ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal Validez As Date, ByVal Nro_timbrado As String) As Boolean

        cnn = New SqlClient.SqlConnection
        ' BeginTransaction below needs an open connection, so this relies on Abrir returning one
        ' that is already opened.
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        ' This transaction name is the one passed to Rollback in the Catch, so the rollback undoes
        ' the whole transaction rather than a savepoint.
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDetPc")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans

        Try
            Me.sql = ""
            ' Validez is turned into text by Visual Basic's Date-to-String conversion, which
            ' follows the current culture, and SQL Server must then parse that text inside the
            ' quotes. IP, printer and stamp number go through parameters instead.
            Me.sql = "INSERT INTO DETPC(CODEMPRESA,CODSUCURSAL, IP," &
                     "CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA, VALIDEZ, NROTIMBRADO) " &
                     "VALUES ( " & Codigo_Empresa & ", " & Codigo_Sucursal & ", @ip, " & Codigo_Comprobante & " ," & Rango1 & ", " & Rango2 & "," &
                     ULTIMO & ",@impresora, '" & Validez & "', @nrotimbrado )"
            cmd.CommandText = Me.sql
            ' If(x, "") turns Nothing into an empty string, because SqlClient reports a parameter
            ' whose value is Nothing as not supplied. The column therefore receives '' rather than
            ' NULL.
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            cmd.Parameters.AddWithValue("@impresora", If(Impresora, ""))
            cmd.Parameters.AddWithValue("@nrotimbrado", If(Nro_timbrado, ""))
            ' The affected-row count is not checked, so True only means the statement ran and was
            ' committed.
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()
            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("InsertarDetPc")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ' Runs on every path after the return value is fixed, so the connection is handed back
            ' even when False is returned or an exception escapes.
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

#Region "Existe detalle pc"


    ''' <summary>
    ''' Tells whether at least one DETPC row matches company, IP, branch and voucher, whatever its
    ''' active flag.
    ''' </summary>
    Function ExisteDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean
        Dim i As Long
        Dim x As Boolean
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        ' The outer SELECT has no FROM, so it always yields exactly one row. Its two identical
        ' COUNT subqueries give a count that is either <= 0 or > 0, so the CASE always returns the
        ' text 'True' or 'False'. Example: two matching rows give a count of 2, the second branch
        ' applies and the method returns True, while no matching rows give 0 and False.
        Me.sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") > 0  then 'True' end as Existe "
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            Try

                ' Read's result is not tested because the statement above always produces one row.
                dr.Read()

                ' The value is compared with the string "True" through late binding, so the answer
                ' rests on the text produced by the CASE.
                If dr("Existe") = "True" Then

                    Return True
                Else
                    Return False
                End If
            Catch ex_io As Exception
                ' Rethrows unchanged, and the Finally blocks still close the reader and hand back
                ' the connection.
                Throw
            Finally
                ' The reader is closed first so the connection is no longer busy with it when it
                ' is handed back.
                Me.dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
            ' Repeats the release only if the connection is not yet Closed, which covers a failure
            ' before the inner Try, such as in ExecuteReader.
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Eliminar Detpc"
    ''' <summary>
    ''' Deletes in one transaction. Returns True after commit, including when no row matched, and
    ''' False after a rollback.
    ''' </summary>
    Function Eliminar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDetPc")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans

        Try
            Me.sql = ""
            ' Every row matching all four values is removed, not just the first.
            Me.sql = "DELETE FROM DETPC WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = Me.sql
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()
            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("EliminarDetPc")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

#Region "Modificar detalle pc"
    ''' <summary>
    ''' Overwrites ranges, last number, printer, validity and stamp number of the rows matching
    ''' company, branch, IP and voucher, leaving the key columns as they are. It follows the same
    ''' transaction and result rules as Insertar, so True is returned after commit even when zero
    ''' rows matched.
    ''' </summary>
    Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long,
                       ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As Long,
                       ByVal Rango2 As Long, ByVal ultimo As Long, ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal Validez As Date, ByVal Nro_timbrado As String) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPc")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans
        Try
            Me.sql = ""
            ' As in Insertar, Validez goes in as culture-formatted text between quotes, while
            ' printer, stamp number and IP go through parameters.
            Me.sql = "UPDATE DETPC SET RANGO1 = " & Rango1 & ", RANGO2 = " & Rango2 & ", ULTIMO = " & ultimo & ", IMPRESORA = @impresora, VALIDEZ = '" & Validez & "',NROTIMBRADO = @nrotimbrado WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = Me.sql
            cmd.Parameters.AddWithValue("@impresora", If(Impresora, ""))
            cmd.Parameters.AddWithValue("@nrotimbrado", If(Nro_timbrado, ""))
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()


            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("ModificarPc")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

#Region "Cargar detpc"
    ''' <summary>
    ''' Returns a DataSet whose first table lists every voucher configured for one company, branch
    ''' and IP, with the voucher number and description taken from TIPOCOMPROBANTE.
    ''' </summary>
    Function CargarDetPc(ByVal Codigo_empresa As Long, ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        Me.sql = ""
        ' The INNER JOIN drops DETPC rows whose CODCOMPROBANTE has no TIPOCOMPROBANTE row. RTRIM
        ' strips trailing spaces from the text columns.
        Me.sql = "SELECT ISNULL(D.CODCOMPROBANTE,0) AS CODCOMPROBANTE, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
            "RTRIM(D.IMPRESORA) AS IMPRESORA, D.RANGO1, D.RANGO2, D.ULTIMO, D.CODSUCURSAL, D.IP, ISNULL(D.VALIDEZ,'') AS VALIDEZ, ISNULL(D.NROTIMBRADO,'') AS NROTIMBRADO FROM DETPC D INNER JOIN " &
            "TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE D.CODEMPRESA = " &
            Codigo_empresa & " AND D.CODSUCURSAL = " & Codigo_Sucursal & "  AND D.IP = @ip"
        Me.da = New SqlClient.SqlDataAdapter(sql, cnn)
        Me.da.SelectCommand.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
        Me.ds = New DataSet()
        Try
            ' Fill leaves an already open connection open, which is why the Finally hands it back.
            ' With no matching rows the table is empty but still present.
            da.Fill(ds)
        Finally
            Me.ser.Cerrar(cnn)
        End Try
        ' The same DataSet is also held in the ds field, which the next call replaces.
        Return ds
    End Function
#End Region

#Region "Cargar Ultimo"
    ''' <summary>
    ''' Returns an open reader holding ULTIMO, RANGO1, RANGO2 and IMPRESORA for one voucher, with
    ''' each NULL replaced by 0 or ''. The caller must read and close it, because
    ''' CommandBehavior.CloseConnection makes closing the reader close the connection, and that is
    ''' the only release this method arranges.
    ''' </summary>
    Function Ultimo(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long, Optional ByVal servidor As ABD = Nothing) As SqlClient.SqlDataReader
        Dim x As SqlClient.SqlDataReader
        ' When servidor is passed, its Abrir is used and it stays in ser for later calls on this
        ' instance. Otherwise a new ABD is created.
        ser = If(servidor, New ABD)
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "SELECT isnull(D.ULTIMO,0) AS ULTIMO, isnull(D.RANGO1,0) AS RANGO1, isnull(D.RANGO2,0) AS RANGO2, " &
            "isnull(RTRIM(D.IMPRESORA),'') AS IMPRESORA FROM DETPC D WHERE D.codempresa = " &
            Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @ip" &
            " AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            ' The empty Finally does nothing, so on success the reader and its connection stay
            ' open for the caller.
            Me.dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function
#End Region

#Region "Modificar Ultimo detallepc"
    ''' <summary>
    ''' Sets only ULTIMO for the matching rows, in its own transaction. A caller that reads the
    ''' value through Ultimo and writes it back here does so over two separate connections and
    ''' transactions.
    ''' </summary>
    Function ModificarUltimo(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long,
                       ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long,
                        ByVal ultimo As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarUltimoPc")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans
        Try
            Me.sql = ""
            ' ultimo is written as given, with no comparison against RANGO1 or RANGO2.
            Me.sql = "UPDATE DETPC SET ULTIMO = " & ultimo & " WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = Me.sql
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()

            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("ModificarUltimoPc")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

#Region "Modificar descuento detallepc"
    ''' <summary>
    ''' Stores a discount, its total and the user who set them on the matching rows. descuento and
    ''' totaldescuento arrive as strings through parameters, so the server converts them to the
    ''' column types, and Nothing becomes ''. ModificarActivoDetpc with activo 0 resets these three
    ''' columns.
    ''' </summary>
    Function ModificarDescuento(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long,
                       ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long,
                        ByVal descuento As String, ByVal totaldescuento As String, ByVal Codigo_Usuario As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDescuento")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans
        Try
            Me.sql = ""
            Me.sql = "UPDATE DETPC SET DESCUENTO = @descuento, TOTALDESCUENTO = @totaldescuento" &
                ", USUDESCUENTO =  " & Codigo_Usuario & " WHERE IP = @ip AND CODEMPRESA = " &
                Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = Me.sql
            cmd.Parameters.AddWithValue("@descuento", If(descuento, ""))
            cmd.Parameters.AddWithValue("@totaldescuento", If(totaldescuento, ""))
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()

            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("ModificarDescuento")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#Region "Activo detalle pc"


    ''' <summary>
    ''' Uses the same single-row CASE query as ExisteDetPc but counts only rows with activo=1, so
    ''' True means at least one active row exists for this voucher. Example: a single row with
    ''' activo 0 gives a count of 0 and False.
    ''' </summary>
    Function ActivoDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean
        Dim i As Long
        Dim x As Boolean
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) > 0  then 'True' end as Existe "
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            Try

                dr.Read()

                If dr("Existe") = "True" Then

                    Return True
                Else
                    Return False
                End If
            Catch ex_io As Exception
                Throw
            Finally
                Me.dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Activo detalle pc sin codigo comprobante"


    ''' <summary>
    ''' Counts active rows for company, IP and branch across all vouchers and returns True when any
    ''' is active.
    ''' </summary>
    Function ActivoDetPc_sincomprobante(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        Dim i As Long
        Dim x As Boolean
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            Try
                dr.Read()

                If dr("Existe") = "True" Then

                    Return True
                Else
                    Return False
                End If
            Catch ex_io As Exception
                Throw
            Finally
                Me.dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally

        End Try
    End Function
#End Region

#Region "Modificar activar detalle pc"
    ''' <summary>
    ''' Sets the ACTIVO flag in one transaction. A Codigo_Comprobante of 0 or below widens the
    ''' update to every voucher of that company, branch and IP, while a positive one limits it to
    ''' that voucher.
    ''' </summary>
    Function ModificarActivoDetpc(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long,
                       ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Codigo_Usuario As Long, activo As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = Me.ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Me.myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarActivoDetpc")
        cmd.Connection = cnn
        cmd.Transaction = Me.myTrans

        Try
            ' activo 0 also clears DESCUENTO, TOTALDESCUENTO and USUDESCUENTO, so a deactivated
            ' row loses the discount set by ModificarDescuento, while activo 1 changes only the
            ' flag. Example: activo 0 with Codigo_Comprobante 0 deactivates and clears the
            ' discount on all rows for that IP.
            Select Case activo
                Case Is = 0
                    Me.sql = ""
                    If Codigo_Comprobante > 0 Then
                        Me.sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        Me.sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If

                Case Is = 1
                    Me.sql = ""
                    If Codigo_Comprobante > 0 Then
                        Me.sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        Me.sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @ip AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If
            End Select

            cmd.CommandText = Me.sql
            ' The IP parameter is added once after the Select because every statement built above
            ' uses @ip.
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Dim nreg As Long = cmd.ExecuteNonQuery()
            Me.myTrans.Commit()
            Return True
        Catch ex_io As Exception
            Try
                Me.myTrans.Rollback("ModificarActivoDetpc")
            Catch ex_sql As SqlClient.SqlException
                If Me.myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

#End Region

#Region "Activo pc"


    ''' <summary>
    ''' Runs the same query as ActivoDetPc_sincomprobante and returns True when any row for this
    ''' company, branch and IP has activo=1, whatever its voucher.
    ''' </summary>
    Function ActivoPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        Dim i As Long
        Dim x As Boolean
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @ip and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            Try

                dr.Read()

                If dr("Existe") = "True" Then

                    Return True
                Else
                    Return False
                End If
            Catch ex_io As Exception
                Throw
            Finally
                Me.dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally

        End Try
    End Function
#End Region

#Region "Maximo Descuento"
    ''' <summary>
    ''' Returns TOTALDESCUENTO of the matching row, reading NULL as 0.
    ''' </summary>
    Function MaximoDescuento(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "SELECT isnull(D.TOTALDESCUENTO,0) AS MAXIMO FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @ip AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            ' If no row matches, Read returns False and the Item access below throws, so the
            ' caller gets an exception rather than 0. With several matching rows, only the first
            ' is read.
            dr.Read()
            ' The alias is MAXIMO while the lookup uses "maximo", and the reader falls back to a
            ' case-insensitive name match, so the column is found. The value is converted to
            ' Decimal on return.
            Return dr.Item("maximo")
        Finally
            Me.dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Maximo Comision"
    ''' <summary>
    ''' Works like MaximoDescuento but reads TOTALCOMISION, with the same exception when no row
    ''' matches.
    ''' </summary>
    Function MaximaComision(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser = New ABD
        cnn = Me.ser.Abrir()
        Me.sql = ""
        Me.sql = "SELECT isnull(D.TOTALCOMISION,0) AS MAXIMO FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @ip AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            Me.cmd = New SqlClient.SqlCommand(sql, cnn)
            Me.cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            Me.dr = cmd.ExecuteReader()
            dr.Read()
            Return dr.Item("maximo")
        Finally
            Me.dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region

End Class
