Imports System.Data.SqlClient
Imports System.Globalization

Namespace sentConfigDE
''' <summary>
''' The company's settings for the electronic documents' service (CONFIGURACIONDE, one row a
''' company): how many documents a batch and how many retries, the sending mode (TIPOENVIO 0 one by
''' one, 1 in batches), whether it works on line, the service's address and the paths of each
''' request, and the mail account the documents go out with.
''' </summary>
Public Class ConfiguracionDE
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' The text columns in the order the screen passes them.
    ''' </summary>
    Private Shared ReadOnly Textos() As String = {"ASINCPETICIONVENTA", "ASINCRESPUESTAVENTA", "ASINCPETICIONNOTACR", "ASINCRESPUESTANOTACR", "ASINCPETICIONNOTADE",
        "ASINCRESPUESTANOTADE", "ASINCPETICIONREMISION", "ASINCRESPUESTAREMISION", "SINCPETICIONVENTA", "SINCPETICIONNOTACR", "SINCPETICIONNOTADE", "SINCPETICIONREMISION",
        "DIRECCIONRUC", "DIRECCIONKUDE", "DIRECCIONCDC", "PUERTO", "HOST", "CREDENCIALMAIL", "CREDENCIALPASSW"}

    Public Function DtRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT CODIGO FROM CONFIGURACIONDE WHERE CODEMPRESA = @VALOR ORDER BY CODIGO", codEmpresa)
    End Function

    Public Function DtRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Dim columnas As New List(Of String)
        For Each columna As String In Textos
            columnas.Add("ISNULL(RTRIM(" & columna & "), '') AS " & columna)
        Next
        Return Leer("SELECT CODIGO, ISNULL(CANTIDADPETICIONES, 0) AS CANTIDADPETICIONES, ISNULL(CANTIDADREINTENTOS, 0) AS CANTIDADREINTENTOS, ISNULL(TIPOENVIO, 0) AS TIPOENVIO, " &
                    "ISNULL(ENLINEA, 0) AS ENLINEA, ISNULL(RTRIM(URL), '') AS URL, " & String.Join(", ", columnas) & " FROM CONFIGURACIONDE WHERE CODIGO = @VALOR", codigo)
    End Function

    Public Function Insertar(ByVal cantidadPeticiones As String, ByVal cantidadReintentos As String, ByVal asincPeticionVenta As String, ByVal asincRespuestaVenta As String, ByVal asincPeticionNotaCr As String, ByVal asincRespuestaNotaCr As String, ByVal asincPeticionNotaDe As String, ByVal asincRespuestaNotaDe As String, ByVal asincPeticionRemision As String, ByVal asincRespuestaRemision As String,
                             ByVal sincPeticionVenta As String, ByVal sincPeticionNotaCr As String, ByVal sincPeticionNotaDe As String, ByVal sincPeticionRemision As String, ByVal direccionRuc As String, ByVal direccionKude As String, ByVal direccionCdc As String, ByVal puerto As String, ByVal host As String, ByVal credencialMail As String, ByVal credencialPassw As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal tipoEnvio As Integer, ByVal url As String, ByVal enLinea As Integer) As Boolean
        Return Grabar("DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM CONFIGURACIONDE) " &
                      "INSERT INTO CONFIGURACIONDE(CODIGO, CODEMPRESA, CANTIDADPETICIONES, CANTIDADREINTENTOS, TIPOENVIO, ENLINEA, URL, " & String.Join(", ", Textos) & ", CODUSUARIO, FECGRA) " &
                      "VALUES(@CODIGO, @EMPRESA, @PETICIONES, @REINTENTOS, @TIPOENVIO, @ENLINEA, @URL, @" & String.Join(", @", Textos) & ", @USUARIO, GETDATE())",
                      0, codUsuario, codEmpresa, cantidadPeticiones, cantidadReintentos, tipoEnvio, url, enLinea, 1, 0,
                      {asincPeticionVenta, asincRespuestaVenta, asincPeticionNotaCr, asincRespuestaNotaCr, asincPeticionNotaDe, asincRespuestaNotaDe, asincPeticionRemision, asincRespuestaRemision,
                       sincPeticionVenta, sincPeticionNotaCr, sincPeticionNotaDe, sincPeticionRemision, direccionRuc, direccionKude, direccionCdc, puerto, host, credencialMail, credencialPassw})
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cantidadPeticiones As String, ByVal cantidadReintentos As String, ByVal asincPeticionVenta As String, ByVal asincRespuestaVenta As String, ByVal asincPeticionNotaCr As String, ByVal asincRespuestaNotaCr As String, ByVal asincPeticionNotaDe As String, ByVal asincRespuestaNotaDe As String, ByVal asincPeticionRemision As String, ByVal asincRespuestaRemision As String,
                              ByVal sincPeticionVenta As String, ByVal sincPeticionNotaCr As String, ByVal sincPeticionNotaDe As String, ByVal sincPeticionRemision As String, ByVal direccionRuc As String, ByVal direccionKude As String, ByVal direccionCdc As String, ByVal puerto As String, ByVal host As String, ByVal credencialMail As String, ByVal credencialPassw As String,
                              ByVal tipoEnvio As Integer, ByVal url As String, ByVal enLinea As Integer) As Boolean
        Dim asignaciones As New List(Of String)
        For Each columna As String In Textos
            asignaciones.Add(columna & " = @" & columna)
        Next
        Return Grabar("UPDATE CONFIGURACIONDE SET CANTIDADPETICIONES = @PETICIONES, CANTIDADREINTENTOS = @REINTENTOS, TIPOENVIO = @TIPOENVIO, ENLINEA = @ENLINEA, URL = @URL, " &
                      String.Join(", ", asignaciones) & ", CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODIGO = @CODIGO",
                      codigo, codUsuario, codEmpresa, cantidadPeticiones, cantidadReintentos, tipoEnvio, url, enLinea, 0, 1,
                      {asincPeticionVenta, asincRespuestaVenta, asincPeticionNotaCr, asincRespuestaNotaCr, asincPeticionNotaDe, asincRespuestaNotaDe, asincPeticionRemision, asincRespuestaRemision,
                       sincPeticionVenta, sincPeticionNotaCr, sincPeticionNotaDe, sincPeticionRemision, direccionRuc, direccionKude, direccionCdc, puerto, host, credencialMail, credencialPassw})
    End Function

    Private Function Leer(ByVal consulta As String, ByVal valor As Long) As DataTable
        Dim dt As New DataTable
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@VALOR", valor)
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal codigo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cantidadPeticiones As String, ByVal cantidadReintentos As String, ByVal tipoEnvio As Integer, ByVal url As String, ByVal enLinea As Integer, ByVal insertar As Byte, ByVal modificar As Byte, ByVal valores() As String) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConfiguracionDE")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            Dim peticiones, reintentos As Decimal
            Decimal.TryParse(cantidadPeticiones, NumberStyles.Number, CultureInfo.InvariantCulture, peticiones)
            Decimal.TryParse(cantidadReintentos, NumberStyles.Number, CultureInfo.InvariantCulture, reintentos)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@PETICIONES", peticiones)
            cmd.Parameters.AddWithValue("@REINTENTOS", reintentos)
            cmd.Parameters.AddWithValue("@TIPOENVIO", tipoEnvio)
            cmd.Parameters.AddWithValue("@ENLINEA", enLinea)
            cmd.Parameters.AddWithValue("@URL", If(url, "").Trim)
            For i As Integer = 0 To Textos.Length - 1
                cmd.Parameters.AddWithValue("@" & Textos(i), If(valores(i), "").Trim)
            Next
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Configuración DE", CStr(codEmpresa), url, insertar, modificar, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ConfiguracionDE")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
