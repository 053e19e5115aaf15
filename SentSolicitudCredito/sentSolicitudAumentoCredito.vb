' Records requests to raise a client's credit limit or payment days, and approves, rejects,
' unblocks, edits and deletes them, wrapping each change in a SQL Server transaction that is
' logged through the audit object. All methods share one connection, one command and one
' transaction field. Each write method opens the connection through ser.Abrir, starts a named
' ReadCommitted transaction and binds it to cmd. It then runs its SQL, hands the same cmd to
' auditoria.InsertarTabla, commits, and closes the connection in Finally. The approval methods
' append a CLIENTES update to the same batch when aprobado is 1, so the request status and the
' client's limit or days change together. Two read methods refill reusable DataTable fields and
' return them.
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Public Class sentSolicitudAumentoCredito

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD

    ''' <summary>
    ''' Connection, command and transaction are fields shared by every method, so each call
    ''' reassigns cmd.Connection and cmd.Transaction and clears cmd.Parameters instead of building a
    ''' new command.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction

    Private sql As String
    ''' <summary>
    ''' Result tables kept for the life of the instance; the read methods clear their rows and
    ''' refill them, so every call returns the same DataTable object and a caller still holding an
    ''' earlier result sees it change.
    ''' </summary>
    Private dtCodigo As DataTable = New DataTable("CODIGO")
    Private dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' Only creates empty objects; ser.Abrir is relied on to make sqlc usable, because
    ''' BeginTransaction throws on a SqlConnection that is not open.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Inserts a new request with its own generated CODSOLICITUD and writes an audit row, returning
    ''' True only after both succeed and the transaction commits; any exception rolls back and
    ''' returns False without showing a message.
    ''' </summary>
    Public Function Insertar(ByVal codsolicitud As String, ByVal codvendedor As String, ByVal codcliente As String, ByVal fechaSolicitud As String,
                             ByVal Observacion As String, ByVal ObservacionAut As String, ByVal fechaAut As String, ByVal usuarioAut As String, ByVal limiteNuevo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal DIAS As String) As Boolean

        ser.Abrir(sqlc)
        '========================================================================
        'TRANSACCION
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""


            ' The key is computed inside the same batch as MAX plus one, for example 41 becomes
            ' 42, and an empty table gives ISNULL(NULL, 0) + 1 = 1; codUsuario and codEmpresa are
            ' Long, so they are concatenated as plain numbers.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODSOLICITUD), 0) + 1 FROM SOLICITUDAUMENTOCREDITO) INSERT INTO [SOLICITUDAUMENTOCREDITO]
           ([CODSOLICITUD], [NUMSOLICITUD]
           ,[CODCLIENTE]
           ,[CODVENDEDOR]
           ,[NUEVOLIMITE]
           ,[FECHASOLICITUD]
           ,[OBSERVACIONVENDEDOR]
           ,[FECGRA]
           ,[CODUSUARIO]
           ,[CODEMPRESA]
           ,[DIASPLAZO])
     VALUES
           (@CODIGO, @NUMSOLICITUD,@CODCLIENTE, @CODVENDEDOR, @NUEVOLIMITE,@FECHASOLICITUD,  @OBSERVACIONVENDEDOR,GETDATE()," & codUsuario & ", " & codEmpresa & ", @DIASPLAZO)"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The caller's codsolicitud is stored as NUMSOLICITUD, not as the generated
            ' CODSOLICITUD; ValorParametro sends Nothing as an empty string and the text NULL as
            ' DBNull.
            cmd.Parameters.AddWithValue("@NUMSOLICITUD", ValorParametro(codsolicitud))
            cmd.Parameters.AddWithValue("@CODCLIENTE", ValorParametro(codcliente))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", ValorParametro(codvendedor))
            cmd.Parameters.AddWithValue("@NUEVOLIMITE", ValorParametro(limiteNuevo))
            ' If with two arguments returns the empty string when the value is Nothing, since
            ' AddWithValue needs a non-null object.
            cmd.Parameters.AddWithValue("@FECHASOLICITUD", If(fechaSolicitud, ""))
            cmd.Parameters.AddWithValue("@OBSERVACIONVENDEDOR", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@DIASPLAZO", ValorParametro(DIAS))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            ' InsertarTabla receives cmd while it still carries the open transaction, and any
            ' exception it throws lands in the Catch below and rolls back the insert as well.
            auditoria.InsertarTabla("SOLICITUDAUMENTOCREDITO", codsolicitud, "Solcitud de Aumento de credito", Auditoria.enumAcciones.INSERTAR, Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.QUITAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                ' If the rollback itself throws, the method still returns False on both branches
                ' of the inner check.
                myTrans.Rollback("InsertarVendedor")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Despite the request class, this updates a row in VENDEDOR keyed by codigo, audits it under
    ''' the numcodigo and descripcion given, and shows the exception text before returning False on
    ''' failure.
    ''' </summary>
    Public Function Modificar(ByVal codigo As String, ByVal numcodigo As String, ByVal nrocedula As String, ByVal descripcion As String,
                              ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal Usuario As String,
                              ByVal supervisor As String, ByVal porcentaje As String, ByVal realizadescuento As Integer, ByVal estado As Integer, ByVal externo As Integer,
                              ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal porcentajeOferta As String) As Boolean

        ser.Abrir(sqlc)
        '========================================================================
        'TRANSACCION

        Dim strCodsupervisor As String = ""
        Dim strCodUsuario As String = ""

        ' The text 0 for the user or supervisor becomes NULL, which ValorParametro then turns into
        ' DBNull, so for example supervisor "0" stores CODSUPERVISOR as NULL while "7" stores 7.
        If Usuario = "0" Then
            strCodUsuario = "NULL"
        Else
            strCodUsuario = Usuario
        End If

        If supervisor = "0" Then
            strCodsupervisor = "NULL"
        Else
            strCodsupervisor = supervisor
        End If

        ' An empty offer percentage takes the same path and is stored as NULL.
        If porcentajeOferta = "" Then
            porcentajeOferta = "NULL"
        End If

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' realizadescuento, estado and externo are Integers and go into the text directly;
            ' every String value goes through a parameter.
            sql = "UPDATE VENDEDOR SET DESVENDEDOR = @DESVENDEDOR, CODUSUARIO = " & codUsuario & ", DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, CELULAR = @CELULAR,CEDULA=@CEDULA, USUARIO = @USUARIO, CODSUPERVISOR = @CODSUPERVISOR, FECGRA = GETDATE(), PORCENCOMI = @PORCENCOMI, TIENEDESCUENTO = " & realizadescuento & ", ESTADOVENDEDOR = " & estado & ", EXTERNO = " & externo & ", PORCENCOMIOFERTA = @PORCENCOMIOFERTA WHERE CODVENDEDOR = @CODVENDEDOR"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESVENDEDOR", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@CEDULA", If(nrocedula, ""))
            cmd.Parameters.AddWithValue("@USUARIO", ValorParametro(strCodUsuario))
            cmd.Parameters.AddWithValue("@CODSUPERVISOR", ValorParametro(strCodsupervisor))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcentaje))
            cmd.Parameters.AddWithValue("@PORCENCOMIOFERTA", ValorParametro(porcentajeOferta))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", ValorParametro(codigo))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Vendedor", numcodigo, descripcion, Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.MODIFICAR, Auditoria.enumAcciones.QUITAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarVendedor")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Records the approval or rejection of a limit request and, only when aprobado is 1, sets the
    ''' client's LIMCREDITO to nuevolimite in the same batch; the three amount strings must not be
    ''' Nothing, because ToString is called on them before the transaction starts.
    ''' </summary>
    Public Function AutorizarRechazar(ByVal codSolcitud As Integer, ByVal observacion As String, ByVal saldoanterior As String, ByVal limiteanterior As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal aprobado As Byte, ByVal codcliente As Integer, ByVal nuevolimite As String) As Boolean

        ser.Abrir(sqlc)

        ' A decimal comma is turned into a point, so "1500,50" is sent as "1500.50"; a value
        ' already using a point is left unchanged.
        nuevolimite = nuevolimite.ToString.Replace(",", ".")
        limiteanterior = limiteanterior.ToString.Replace(",", ".")
        saldoanterior = saldoanterior.ToString.Replace(",", ".")

        '========================================================================
        'TRANSACCION
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "APROBAR-RECHAZARSOLICITUDCREDITO")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            sql = "UPDATE SOLICITUDAUMENTOCREDITO SET APROBADO = " & aprobado & ", CODUSUARIOAUTORIZADO = " & codUsuario & ", CODEMPRESAAUTOZADO = " & codEmpresa & ", FECHAAPROBADO = GETDATE(), LIMITEANTERIOR = @LIMITEANTERIOR, OBSERVACION =@OBSERVACION, SALDOALAPROBAR = @SALDOALAPROBAR WHERE CODSOLICITUD = " & codSolcitud & " "
            ' Both UPDATE statements run in one ExecuteNonQuery, so a failure in either one
            ' reaches the Catch and rolls back both.
            If aprobado = 1 Then
                sql = sql & "UPDATE CLIENTES SET LIMCREDITO = @LIMCREDITO where codcliente = " & codcliente & ""
            End If
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@LIMITEANTERIOR", ValorParametro(limiteanterior))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@SALDOALAPROBAR", ValorParametro(saldoanterior))
            ' @LIMCREDITO is added even when no CLIENTES update was appended; in that case the
            ' batch simply does not reference it.
            cmd.Parameters.AddWithValue("@LIMCREDITO", ValorParametro(nuevolimite))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("SOLICITUDAUMENTOCREDITO", codSolcitud, "APROBADO o RECHAZADO", Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.MODIFICAR, Auditoria.enumAcciones.QUITAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("APROBAR-RECHAZARSOLICITUDCREDITO")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AutorizarRechazar, but for the payment-days part: it writes APROBADODIAS,
    ''' USUARIODIAS and FECHAAPROBADODIAS.
    ''' </summary>
    Public Function AutorizarRechazarDias(ByVal codSolcitud As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal aprobado As Byte, ByVal codcliente As Integer, ByVal DIAS As String) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "APROBAR-RECHAZARSOLICITUDCREDITO")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            sql = "UPDATE SOLICITUDAUMENTOCREDITO SET APROBADODIAS = " & aprobado & ", USUARIODIAS = " & codUsuario & ", CODEMPRESAAUTOZADO = " & codEmpresa & ", FECHAAPROBADODIAS = GETDATE() WHERE CODSOLICITUD = " & codSolcitud & " "
            If aprobado = 1 Then
                ' On approval the client's DIASVENCIMIENTO takes the requested days and BLOQUEADO
                ' is reset to 0 in the same statement.
                sql = sql & "UPDATE CLIENTES SET DIASVENCIMIENTO = @DIASVENCIMIENTO, BLOQUEADO = 0 where codcliente = " & codcliente & ""
            End If
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DIASVENCIMIENTO", ValorParametro(DIAS))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("SOLICITUDAUMENTOCREDITO", codSolcitud, "APROBADO o RECHAZADO DE DIAS", Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.MODIFICAR, Auditoria.enumAcciones.QUITAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("APROBAR-RECHAZARSOLICITUDCREDITO")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Marks the request with DESBLOQUEADO = 0 and the authorising user whatever aprobado is, and
    ''' clears the client's BLOQUEADO flag only when aprobado is 1.
    ''' </summary>
    Public Function AutorizarDesbloqueo(ByVal codSolcitud As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal aprobado As Byte, ByVal codcliente As Integer) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "APROBAR-RECHAZARSOLICITUDCREDITO")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            sql = "UPDATE SOLICITUDAUMENTOCREDITO SET DESBLOQUEADO = 0, CODUSUARIOAUTORIZADO = " & codUsuario & ", CODEMPRESAAUTOZADO = " & codEmpresa & ", FECHAAPROBADO = GETDATE() WHERE CODSOLICITUD = " & codSolcitud & " "
            If aprobado = 1 Then
                sql = sql & "UPDATE CLIENTES SET BLOQUEADO = 0 where codcliente = " & codcliente & ""
            End If
            ' No parameters are added here, since every value in this batch is concatenated into
            ' the text.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("SOLICITUDAUMENTOCREDITO", codSolcitud, "DESBLOQUEO", Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.MODIFICAR, Auditoria.enumAcciones.QUITAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("APROBAR-RECHAZARSOLICITUDCREDITO")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one request by its CODSOLICITUD and audits the deletion under numcodigo and
    ''' descripcion; failures roll back and return False without a message.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        '========================================================================
        'TRANSACCION

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarSolicitud")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            sql = " DELETE FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("SOLICITUDAUMENTOCREDITO", numcodigo, descripcion, Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.QUITAR, Auditoria.enumAcciones.ELIMINAR, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarSolicitud")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    '===================================================================================
    'RECORRER POR CODIGO EMPRESA PARA EVITAR AL AGREGAR QUE SE REPITA EL CODIGO
    '===================================================================================
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Rows.Clear keeps the columns created by the first Fill, so later fills load into the
        ' same schema.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODSOLICITUD FROM SOLICITUDAUMENTOCREDITO WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any exception is swallowed here, so the caller gets an empty table rather than an
            ' error when the query fails.
            da.Fill(dtCodigo)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function
    '===================================================================================


    '===================================================================================
    'LLENAR EL DATATABLE CON LA DESCRIPCION DE LA SOLICITUD
    '===================================================================================
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' Returns the single request whose CODSOLICITUD equals codigo, joined to its seller, its
        ' client and the user who authorised it.
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' Dates use CONVERT style 103 (dd/mm/yyyy); null APROBADO and APROBADODIAS are returned as
        ' 2 so they differ from 0 and 1, and missing amounts, days and observations come back as 0
        ' or empty text. Because VENDEDOR and CLIENTES use inner joins, a request whose seller or
        ' client row is absent returns no row.
        sql = "SELECT SA.CODSOLICITUD, SA.NUMSOLICITUD ,SA.CODVENDEDOR, V.NUMVENDEDOR, V.DESVENDEDOR, SA.NUEVOLIMITE, 
ISNULL(SA.SALDOALAPROBAR,0) SALDOALAPROBAR, RTRIM(LTRIM(C.NOMBRE)) + ' ' + RTRIM(LTRIM(C.APELLIDO)) CLIENTE ,
ISNULL(SA.LIMITEANTERIOR,0) LIMITEANTERIOR, CONVERT(VARCHAR,SA.FECHASOLICITUD,103) FECHASOLICITUD, SA.OBSERVACIONVENDEDOR, 
ISNULL(SA.OBSERVACION ,'') OBS, ISNULL(U.DESUSUARIO,'') AS AUTORIZANTE,  C.CODCLIENTE, LTRIM(RTRIM(C.NUMCLIENTE))NUMCLIENTE, ISNULL(CONVERT(NVARCHAR,SA.FECHAAPROBADO,103),'') AS FECHAAPROBACION, isnull(APROBADO,2) APROBADO 
,ISNULL((SELECT DESUSUARIO FROM USUARIO WHERE CODUSUARIO = SA.USUARIODIAS),'') AS AUTORIZANTEDIAS,
	 ISNULL(CONVERT(VARCHAR,SA.FECHAAPROBADODIAS,103),'') FECHAAUTORIZADODIAS, isnull(SA.APROBADODIAS,2) APROBADODIAS,
	 ISNULL(DIASPLAZO,0) DIASPLAZO
FROM SOLICITUDAUMENTOCREDITO 
SA JOIN VENDEDOR V ON V.CODVENDEDOR = SA.CODVENDEDOR
JOIN CLIENTES C ON C.CODCLIENTE = SA.CODCLIENTE
LEFT JOIN USUARIO U ON U.CODUSUARIO = SA.CODUSUARIOAUTORIZADO 
 WHERE CODSOLICITUD = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            ' Unlike DsRecorrerCodigo, a failure here shows the exception text; the table is still
            ' returned, possibly empty.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function
    '===================================================================================

    '===================================================================================
    'VALOR DE UN PARAMETRO NUMERICO O NULO
    '===================================================================================
    Private Function ValorParametro(ByVal valor As String) As Object
        ' Maps the two special cases for parameter values: Nothing becomes an empty string and the
        ' exact text NULL becomes DBNull.Value; any other string, including "0", is passed through
        ' unchanged.
        If valor Is Nothing Then
            Return ""
        End If
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function


End Class
