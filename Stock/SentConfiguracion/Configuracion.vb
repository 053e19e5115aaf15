Imports System.Data.SqlClient

Namespace SentConfiguracion
''' <summary>
''' The company's settings as the start reads them: CONFIGURACION (currencies, decimals, date and
''' account formats, colours, sizes, the accounting concepts, the exchange-difference accounts and
''' the production products), VENTASCONFIG (the sales settings) and the mail accounts of
''' CONFIGURACION_EMAIL and CONFIGURACION_EMAIL_PROMOCIONES. The readers close their connection
''' when they are closed.
''' </summary>
Public Class Configuracion
    Dim sql As String
    Dim ser As New BD.ABD
    Dim cnn As SqlConnection

    Public Function BuscarConfiguracion(ByVal Codigo_De_Empresa As Long) As SqlDataReader
        sql = "SELECT C.*, " &
              "ISNULL((SELECT RTRIM(P.NUMPLANCUENTA) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA = C.CUEDIFCAMPAGO AND P.CODEMPRESA = C.CODEMPRESA), '') AS NUMDIFCAMPAGO, " &
              "ISNULL((SELECT RTRIM(P.NUMPLANCUENTA) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA = C.CUEDIFCAMCOBRO AND P.CODEMPRESA = C.CODEMPRESA), '') AS NUMDIFCAMCOBRO, " &
              "ISNULL((SELECT RTRIM(P.DESPLANCUENTA) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA = C.CUEDIFCAMPAGO AND P.CODEMPRESA = C.CODEMPRESA), '') AS DESDIFCAMPAGO, " &
              "ISNULL((SELECT RTRIM(P.DESPLANCUENTA) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA = C.CUEDIFCAMCOBRO AND P.CODEMPRESA = C.CODEMPRESA), '') AS DESDIFCAMCOBRO " &
              "FROM CONFIGURACION C WHERE C.CODEMPRESA = @EMPRESA"
        Return Leer(sql, Codigo_De_Empresa)
    End Function

    Public Function BuscarConfiguracionStock(ByVal Codigo_De_Empresa As Long) As SqlDataReader
        sql = "SELECT ISNULL(V.VENCIMIENTOFACTURA, 0) AS VENCIMIENTOFACTURA, ISNULL(V.PORCIENTODESCUENTO, 0) AS PORCIENTODESCUENTO, " &
              "ISNULL(V.CONTROLLIMITE, 0) AS CONTROLLIMITE, ISNULL(V.MODIFICAPRECIO, 0) AS MODIFICAPRECIO, ISNULL(V.STOCKNEGATIVO, 0) AS STOCKNEGATIVO, " &
              "ISNULL(V.MAYORISTA, 0) AS MAYORISTA, ISNULL(V.MINORISTA, 0) AS MINORISTA, ISNULL(V.CLIENTE, 0) AS CLIENTES, " &
              "ISNULL(V.RANGOCOMPROBANTE, 0) AS RANGOCOMPROBANTE, ISNULL(V.RANGOTICKET, 0) AS RANGOTICKET, ISNULL(V.PRODUCTODESCUENTO, 0) AS PRODUCTODESCUENTO " &
              "FROM VENTASCONFIG V WHERE V.CODEMPRESA = @EMPRESA"
        Return Leer(sql, Codigo_De_Empresa)
    End Function

    Public Function BuscarConfiguracionProduccion(ByVal Codigo_De_Empresa As Long) As SqlDataReader
        sql = "SELECT ISNULL(CODPOLLO, 0) AS CODPOLLO, ISNULL(CODPOLLITO, 0) AS CODPOLLITO FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA"
        Return Leer(sql, Codigo_De_Empresa)
    End Function

    Public Function DsRecuperarConfiguracionMail() As DataTable
        Return Tabla("CONFIGURACION_EMAIL")
    End Function

    Public Function DsRecuperarConfiguracionMailPROMOCIONES() As DataTable
        Return Tabla("CONFIGURACION_EMAIL_PROMOCIONES")
    End Function

    Public Function InsertarConfiguracionMail(ByVal puerto As String, ByVal host As String, ByVal credencial As String, ByVal credencialPassw As String, ByVal correoDeEnvio As String, ByVal cc As String, ByVal bcc As String) As Boolean
        sql = "INSERT INTO CONFIGURACION_EMAIL (PUERTO, HOST, CREDENCIALMAIL, CREDENCIALPASSW, CORREODEENVIO, CC, BCC) " &
              "VALUES (@PUERTO, @HOST, @CREDENCIALMAIL, @CREDENCIALPASSW, @CORREODEENVIO, @CC, @BCC)"
        Return Grabar(sql, puerto, host, credencial, credencialPassw, correoDeEnvio, cc, bcc)
    End Function

    ''' <summary>
    ''' The table holds the one mail account of the program, so the change applies to every row.
    ''' </summary>
    Public Function ModificarConfiguracionMail(ByVal puerto As String, ByVal host As String, ByVal credencial As String, ByVal credencialPassw As String, ByVal correoDeEnvio As String, ByVal cc As String, ByVal bcc As String) As Boolean
        sql = "UPDATE CONFIGURACION_EMAIL SET PUERTO = @PUERTO, HOST = @HOST, CREDENCIALMAIL = @CREDENCIALMAIL, " &
              "CREDENCIALPASSW = @CREDENCIALPASSW, CORREODEENVIO = @CORREODEENVIO, CC = @CC, BCC = @BCC"
        Return Grabar(sql, puerto, host, credencial, credencialPassw, correoDeEnvio, cc, bcc)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal Codigo_De_Empresa As Long) As SqlDataReader
        cnn = ser.Abrir
        Dim cmd As New SqlCommand(consulta, cnn)
        cmd.Parameters.AddWithValue("@EMPRESA", Codigo_De_Empresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Function Tabla(ByVal nombre_tabla As String) As DataTable
        cnn = ser.Abrir
        Try
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter("SELECT PUERTO, RTRIM(HOST) AS HOST, RTRIM(CREDENCIALMAIL) AS CREDENCIALMAIL, RTRIM(CREDENCIALPASSW) AS CREDENCIALPASSW, " &
                                         "RTRIM(CORREODEENVIO) AS CORREODEENVIO, RTRIM(CC) AS CC, RTRIM(BCC) AS BCC FROM " & nombre_tabla, cnn)
            da.Fill(dt)
            Return dt
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal puerto As String, ByVal host As String, ByVal credencial As String, ByVal credencialPassw As String, ByVal correoDeEnvio As String, ByVal cc As String, ByVal bcc As String) As Boolean
        cnn = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@PUERTO", Val(puerto))
            cmd.Parameters.AddWithValue("@HOST", host & "")
            cmd.Parameters.AddWithValue("@CREDENCIALMAIL", credencial & "")
            cmd.Parameters.AddWithValue("@CREDENCIALPASSW", credencialPassw & "")
            cmd.Parameters.AddWithValue("@CORREODEENVIO", correoDeEnvio & "")
            cmd.Parameters.AddWithValue("@CC", cc & "")
            cmd.Parameters.AddWithValue("@BCC", bcc & "")
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
