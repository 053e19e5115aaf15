' Keeps the DETPC rows that tie a company, branch, IP string and voucher type to a numeric range
' (RANGO1, RANGO2), a last-used number ULTIMO, printer, stamp data, series, discount limits and an
' active flag. Each method opens the shared connection through ser.Abrir, runs its SQL on the
' shared cmd and closes through ser.Cerrar. Ultimo is the one exception: it returns a reader with
' the connection still open. Writers run inside a named ReadCommitted transaction held in myTrans.
' Insertar, Modificar and Eliminar also call the audit writer with the command that carries that
' transaction before committing. Because connection, command, reader and result table are instance
' fields, calls on one instance must not overlap.
Option Explicit On
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria

Public Class SentRangoComprobanteDetalle
#Region "Declaraciones"
    ''' <summary>
    ''' Supplies Descripcion_Tabla, which turns branch and voucher codes into readable text for the
    ''' audit entries.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer called by Insertar, Modificar and Eliminar; the other writers leave no audit
    ''' entry.
    ''' </summary>
    Private Auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Connection helper: each method calls Abrir on sqlc before its command and Cerrar afterwards.
    ''' </summary>
    Private ser As New BD.ABD
    ''' <summary>
    ''' Single connection shared by every method, including the open reader handed out by Ultimo.
    ''' </summary>
    Private sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Shared command; each method resets CommandText and clears Parameters before binding its own
    ''' values, so parameters from a prior call do not reach the next statement.
    ''' </summary>
    Private cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Transaction of the most recent writer, used only by that writer's Commit or Rollback.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' SQL text of the current call, overwritten at the start of each method.
    ''' </summary>
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Shared reader, also the object that Ultimo returns to its caller.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Table returned by CargarDetPc; the same instance is cleared and refilled on each call, so a
    ''' reference obtained earlier shows the latest load.
    ''' </summary>
    Private dt As New DataTable("Resultado")


#End Region

#Region "Modificadores"


    ''' <summary>
    ''' Adds a DETPC row with its range, printer, stamp and series, writes an audit entry and
    ''' commits; returns True on success, and False after a rollback attempt on any error.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As Long, ByVal Rango2 As Long, ByVal ULTIMO As Long, ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal timbrado As String, ByVal validez As String, ByVal iniciovalidez As String, ByVal serie As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDetPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' An empty start-of-validity string becomes DBNull, so the column is stored as NULL rather
        ' than as an empty string.
        Dim valorInicioValidez As Object
        If iniciovalidez = "" Then
            valorInicioValidez = DBNull.Value
        Else
            valorInicioValidez = iniciovalidez
        End If

        ' An empty validez is replaced by the text NULL, which is later bound as an ordinary
        ' string parameter, not as DBNull.
        If validez = "" Then
            validez = "NULL"
        End If

        Try
            sql = ""
            ' Numeric keys and range values are concatenated into the text, while IP, printer,
            ' stamp, dates and series go in as parameters. Example: company 1, branch 2, voucher
            ' 5, range 1 to 500 and last 0 give VALUES ( 1, 2, @IP, 5 ,1, 500,0,@IMPRESORA,...).
            sql = "INSERT INTO DETPC(CODEMPRESA,CODSUCURSAL, IP,CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA,NROTIMBRADO,VALIDEZ, INICIOVALIDEZTIMBRADO, SERIE) VALUES ( " & Codigo_Empresa & ", " & Codigo_Sucursal & ", @IP, " & Codigo_Comprobante & " ," & Rango1 & ", " & Rango2 & "," & ULTIMO & ",@IMPRESORA,@NROTIMBRADO,@VALIDEZ,@INICIOVALIDEZ,@SERIE)"
            ' After the replacement above validez is never empty, so this condition holds on every
            ' call. The batch therefore also rewrites VALIDEZ on the row just inserted, matched by
            ' its keys and range, with the same parameter value.
            If validez <> "" Then
                sql = sql & vbCrLf & " UPDATE DETPC SET VALIDEZ = @VALIDEZ WHERE CODEMPRESA = " & Codigo_Empresa & "  and CODSUCURSAL = " & Codigo_Sucursal & " and IP = @IP and CODCOMPROBANTE = " & Codigo_Comprobante & " and  RANGO1 =  " & Rango1 & " and RANGO2 = " & Rango2 & ""

            End If

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") sends a Nothing argument as an empty string instead of leaving the
            ' parameter without a value.
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.Parameters.AddWithValue("@IMPRESORA", If(Impresora, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@VALIDEZ", validez)
            cmd.Parameters.AddWithValue("@INICIOVALIDEZ", valorInicioValidez)
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            ' Runs the INSERT and the appended UPDATE as one batch inside the transaction.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The branch and voucher descriptions are looked up for the audit text, and cmd is
            ' passed along still carrying the open transaction. Insertar passes the flags 1, 0, 0,
            ' Modificar passes 0, 1, 0 and Eliminar passes 0, 0, 1.
            Auditoria.InsertarTabla("Rango Comprobante", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Ip:" & Codigo_Ip & "Comprobante: " & funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Codigo_Comprobante, Codigo_Empresa) & " Rango1: " & Rango1 & " Rango2: " & Rango2 & " Ultimo: " & ULTIMO & " Timbrado: " & timbrado & " Validez: " & validez, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            ' Commit comes after the audit call, so a failure there also rolls back the inserted
            ' row.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Rolls back by the transaction's name; if the rollback itself raises a
                ' SqlException, both branches still end in False.
                myTrans.Rollback("InsertarDetPc")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ' Closes the connection whether the method committed or failed.
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Reports whether at least one DETPC row exists for the IP, branch, company and voucher type.
    ''' The query turns the row count into the text 'True' or 'False', which is compared here: a
    ''' count of 0 gives False and 3 gives True. A read error is swallowed, and the function falls
    ''' through to its default result, False.
    ''' </summary>
    Public Function ExisteDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & ") > 0  then 'True' end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch er As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            ' The inner Finally already closes reader and connection; this closes again only if
            ' the connection is not Closed, which covers a failure before the reader was created.
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Deletes every DETPC row for the IP, company, branch and voucher type, whatever its range;
    ''' Rango1, Rango2, Ultimo, timbrado and validez only feed the audit text.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As String, ByVal Rango2 As String, ByVal Ultimo As String, ByVal timbrado As String, ByVal validez As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDetPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM DETPC WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarTabla("Rango Comprobante", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Ip:" & Codigo_Ip & " Comprobante: " & funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Codigo_Comprobante, Codigo_Empresa) & " Rango1: " & Rango1 & " Rango2: " & Rango2 & " Ultimo: " & Ultimo & " Timbrado: " & timbrado & " Validez: " & validez, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarDetPc")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites range, last number, printer, stamp data, validity dates and series on the rows
    ''' matching IP, company, branch and voucher type, then audits and commits. Unlike Insertar, an
    ''' empty VALIDEZ stays an empty string; only Nothing is converted.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Rango1 As Long, ByVal Rango2 As Long, ByVal ultimo As Long, ByVal Impresora As String, ByVal Codigo_Usuario As Long, ByVal TIMBRADO As String, ByVal VALIDEZ As String, ByVal iniciovalidez As String, ByVal serie As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Same empty-to-DBNull rule for the start of validity as in Insertar.
        Dim valorInicioValidez As Object
        If iniciovalidez = "" Then
            valorInicioValidez = DBNull.Value
        Else
            valorInicioValidez = iniciovalidez
        End If

        Try
            sql = ""
            sql = "UPDATE DETPC SET RANGO1 = " & Rango1 & ", RANGO2 = " & Rango2 & ",ULTIMO = " & ultimo & ", IMPRESORA = @IMPRESORA, NROTIMBRADO = @NROTIMBRADO, VALIDEZ = @VALIDEZ ,INICIOVALIDEZTIMBRADO = @INICIOVALIDEZ ,SERIE = @SERIE WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IMPRESORA", If(Impresora, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(TIMBRADO, ""))
            cmd.Parameters.AddWithValue("@VALIDEZ", If(VALIDEZ, ""))
            cmd.Parameters.AddWithValue("@INICIOVALIDEZ", valorInicioValidez)
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarTabla("Rango Comprobante", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Ip:" & Codigo_Ip & "Comprobante: " & funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Codigo_Comprobante, Codigo_Empresa) & " Rango1: " & Rango1 & " Rango2: " & Rango2 & " Ultimo: " & ultimo & " Timbrado: " & TIMBRADO & " Validez: " & VALIDEZ, 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Shows the full exception text to the user before the rollback attempt, which the
            ' other writers do not do.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarPc")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the DETPC rows of one IP in one company and branch, joined with their voucher type.
    ''' Text columns are trimmed, nulls become empty strings or 0, and both validity dates are
    ''' formatted dd/mm/yyyy by CONVERT style 103. The inner join drops rows without a matching
    ''' TIPOCOMPROBANTE, and errors are swallowed, leaving the table empty.
    ''' </summary>
    Public Function CargarDetPc(ByVal Codigo_empresa As Long, ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long) As DataTable
        ' Rows are cleared first because Fill appends to the shared table; columns from earlier
        ' fills remain in place.
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(D.CODCOMPROBANTE,0) AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(D.IMPRESORA) AS IMPRESORA, D.RANGO1, D.RANGO2, D.ULTIMO, D.CODSUCURSAL, D.IP, isnull(NROTIMBRADO,'') as NROTIMBRADO, isnull((CONVERT(VARCHAR(10),VALIDEZ,103)),'')AS VALIDEZ, isnull((CONVERT(VARCHAR(10),INICIOVALIDEZTIMBRADO,103)),'')AS INICIOVALIDEZ,  ISNULL(SERIE, '') AS SERIE , ISNULL(T.ELECTRONICO, 0) AS ELECTRONICO FROM DETPC D INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE D.CODEMPRESA = " & Codigo_empresa & " AND D.CODSUCURSAL = " & Codigo_Sucursal & "  AND D.IP = @IP"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Returns an open reader over last number, printer, stamp, dates and series for one voucher
    ''' type on one IP, branch and company. Neither the reader nor the connection is closed here, so
    ''' the caller must close the reader before this instance runs another command.
    ''' </summary>
    Public Function Ultimo(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As SqlClient.SqlDataReader
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(D.ULTIMO,0) AS ULTIMO, ISNULL(RTRIM(D.IMPRESORA),'') AS IMPRESORA,ISNULL(NROTIMBRADO, '')NROTIMBRADO,ISNULL(CONVERT(VARCHAR(10),VALIDEZ,103),'')VALIDEZ,ISNULL(CONVERT(VARCHAR,INICIOVALIDEZTIMBRADO,103),'')INICIOVALIDEZTIMBRADO,ISNULL(SERIE,'')SERIE FROM DETPC D WHERE D.CODEMPRESA = " & Codigo_empresa & " AND D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Stores a new last-used number on the matching rows without an audit entry. Example: ultimo
    ''' 128 runs SET ULTIMO = 128; any error rolls back and returns False.
    ''' </summary>
    Public Function ModificarUltimo(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal ultimo As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarUltimoPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE DETPC SET ULTIMO = " & ultimo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarUltimoPc")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

#Region "Modificadores Red2"

    ''' <summary>
    ''' Writes the discount, the total discount and the code of the user who set them on the
    ''' matching rows. Both amounts arrive as strings and are bound as parameters; a failing
    ''' statement rolls back and returns False.
    ''' </summary>
    Public Function ModificarDescuento(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal descuento As String, ByVal totaldescuento As String, ByVal Codigo_Usuario As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDescuento")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE DETPC SET DESCUENTO = @DESCUENTO, TOTALDESCUENTO = @TOTALDESCUENTO, USUDESCUENTO =  " & Codigo_Usuario & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCUENTO", If(descuento, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(totaldescuento, ""))
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarDescuento")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region


#Region "Modificadores Red2 Pos"


    ''' <summary>
    ''' Same count-to-text pattern as ExisteDetPc, counting only rows with activo = 1 for the given
    ''' voucher type. Returns False when none are active or when reading fails.
    ''' </summary>
    Public Function ActivoDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Comprobante As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and codcomprobante = " & Codigo_Comprobante & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch er As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Like ActivoDetPc, but across all voucher types of the IP, branch and company: a single
    ''' active row is enough for True.
    ''' </summary>
    Public Function ActivoDetPc_sincomprobante(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch er As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Sets the ACTIVO flag on the matching rows. Deactivating (0) also resets DESCUENTO and
    ''' TOTALDESCUENTO to 0 and USUDESCUENTO to NULL, while activating (1) leaves those columns as
    ''' they were.
    ''' </summary>
    Public Function ModificarActivoDetpc(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Ip As String, ByVal Codigo_Comprobante As Long, ByVal Codigo_Usuario As Long, ByVal activo As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarActivoDetpc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try


            Select Case activo
                Case 0
                    sql = ""
                    ' A positive voucher code narrows the update to that voucher type, and 0 or a
                    ' negative code covers every voucher type of the IP in that branch. Example: 5
                    ' touches only voucher 5, and 0 touches them all.
                    If Codigo_Comprobante > 0 Then
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & ", DESCUENTO = 0, TOTALDESCUENTO = 0, USUDESCUENTO = NULL WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If


                Case 1

                    sql = ""
                    If Codigo_Comprobante > 0 Then
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & Codigo_Comprobante & ""
                    Else
                        sql = "UPDATE DETPC SET ACTIVO = " & activo & " WHERE IP = @IP AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " "
                    End If

            End Select


            ' Only the values 0 and 1 build a statement in the Select above.
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarActivoDetpc")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as ActivoDetPc_sincomprobante and returns True when any row for the IP,
    ''' branch and company has activo = 1.
    ''' </summary>
    Public Function ActivoPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) <= 0  then 'False' when (SELECT count(*) as cantidad FROM DETPC where codempresa = " & Codigo_Empresa & " and ip = @IP and codsucursal = " & Codigo_Sucursal & " and activo=1) > 0  then 'True' end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch er As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Returns TOTALDESCUENTO of the first matching row, with NULL read as 0. There is no Catch, so
    ''' if no row matches, reading the column raises to the caller after Finally closes the reader
    ''' and the connection.
    ''' </summary>
    Public Function MaximoDescuento(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(D.TOTALDESCUENTO,0) AS MAXIMO FROM DETPC D WHERE D.CODEMPRESA = " & Codigo_empresa & " AND D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            dr.Read()

            ' The reader matches the lowercase name to the MAXIMO alias without regard to case,
            ' and CDec converts the value to Decimal.
            Return CDec(dr("maximo"))
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Same pattern as MaximoDescuento but reads TOTALCOMISION: NULL gives 0, and a missing row
    ''' raises to the caller.
    ''' </summary>
    Public Function MaximaComision(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT isnull(D.TOTALCOMISION,0) AS MAXIMO FROM DETPC D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & Codigo_comprobante & ""
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            dr.Read()

            Return CDec(dr("maximo"))
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try

    End Function


#End Region

End Class
