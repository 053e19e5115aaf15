' Reads and writes rows of the VENDEDOR table for a given company: it inserts, updates and deletes
' rows, and loads one vendor or a list of vendor codes. Every method opens its own connection
' through ser.Abrir and closes it with ser.Cerrar in a Finally block. The connection, command,
' adapter, dataset and SQL text live in instance fields, so each call overwrites what the previous
' call left there. Insertar and Modificar also log the change through the audit helper, reusing
' the command they just ran. Their failures come back as 0 or False, while the two loaders let
' exceptions propagate.
Imports BD.ABD
Imports System.Data.SqlClient
Public Class Vendedor
#Region "Declaracion de Variables Locales"

    Private sql As String
    ''' <summary>
    ''' InsertarTabla gets the flags 1,0,0 from Insertar and 0,1,0 from Modificar, along with the
    ''' command that was just executed.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria()
    Private ser As New BD.ABD()
    Private max As New Funcion.Funcion()
    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private strFecha As String
    ''' <summary>
    ''' es-PY is used only to parse the current time back from text before it is stored in FECGRA.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha, b As DateTime

#End Region

#Region "Insertar"
    ''' <summary>
    ''' Whatever codVendedor the caller passes is discarded and replaced by MaximoMas1's result. The
    ''' method returns that new code, or 0 if any step throws.
    ''' </summary>
    Public Function Insertar(ByVal codVendedor As Int32, ByVal codUsuario As Int32, ByVal codEmpresa As String, _
                            ByVal numVendedor As String, ByVal desVendedor As String, ByVal crmEmail As String, ByVal Usuario As Long, ByVal porComision As String, _
                             ByVal estado As Integer, ByVal permitirCambio As Integer) As Integer

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Try
        codVendedor = max.MaximoMas1("CODVENDEDOR", "VENDEDOR", cnn)
        ' When MaximoMas1 yields 0, the first vendor gets code 1.
        If codVendedor = 0 Then codVendedor = 1
        Dim usuarios As String
        ' A Usuario of 0 is written as the SQL literal NULL. Any other value is embedded in the
        ' statement as a number.
        If Usuario = 0 Then
            usuarios = "NULL"
        Else
            usuarios = CStr(Usuario)
        End If
        Dim strcrmemail As String
        If crmEmail = Nothing Then
            strcrmemail = "NULL"
        Else
            strcrmemail = "@CRMEMAIL"
        End If


        ' Now is formatted by CStr, parsed with es-PY, then formatted again. strFecha is that
        ' text, and it goes to FECGRA as a string parameter.
        b = Convert.ToDateTime(CStr(Now), formato)
        strFecha = CStr(b)


            sql = ""
            ' The codes, estado, permitirCambio and usuarios are placed into the text directly.
            ' Company, number, name, date and commission are passed as parameters.
            sql = "INSERT INTO VENDEDOR" & _
                  "(CODVENDEDOR, CODUSUARIO, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR," & _
                  " FECGRA, USUARIO,PORCOMISION,ESTADOVENDEDOR,PERMITIRCAMBIO, CRMEMAIL) " & _
                  " VALUES( '" & CStr(codVendedor) & "', '" & CStr(codUsuario) & "', @CODEMPRESA, " & _
                          "@NUMVENDEDOR, @DESVENDEDOR, @FECGRA, " & usuarios & ", @PORCOMISION," & estado & ", " & permitirCambio & ", " & strcrmemail & ")"


            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@NUMVENDEDOR", numVendedor)
            cmd.Parameters.AddWithValue("@DESVENDEDOR", desVendedor)
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@PORCOMISION", porComision)
            If crmEmail <> Nothing Then cmd.Parameters.AddWithValue("@CRMEMAIL", crmEmail)
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Vendedor", numVendedor, desVendedor, 1, 0, 0, codUsuario, codEmpresa, cmd)
        Catch
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
        Return codVendedor

    End Function
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' The key is trimmed before matching. The method returns True whenever no exception occurs,
    ''' even if no row matched, because the affected count is ignored.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean

        cnn = ser.Abrir()
        sql = ""
        Try
            sql = "DELETE FROM VENDEDOR WHERE CODVENDEDOR = @CODVENDEDOR"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODVENDEDOR", valor_de_la_clave_primaria.Trim())
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True

    End Function
#End Region

#Region "Modificar"
    ''' <summary>
    ''' numVendedor and EmpCodigo are used only for the audit entry. The UPDATE neither changes
    ''' NUMVENDEDOR nor filters by company, and it matches only on CODVENDEDOR.
    ''' </summary>
    Public Function Modificar(ByVal codVendedor As Int32, ByVal codUsuario As Int32, ByVal numVendedor As String, _
                              ByVal desVendedor As String, ByVal crmEmail As String, ByVal Usuario As Long, ByVal porComision As String, _
                              ByVal estado As Integer, ByVal permitirCambio As Integer, ByVal EmpCodigo As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()

        Try
        b = Convert.ToDateTime(CStr(Now), formato)
        strFecha = CStr(b)

        Dim usuarios As String
        If Usuario = 0 Then
            usuarios = "NULL"
        Else
            usuarios = CStr(Usuario)
        End If
        Dim strcrmemail As String
        If crmEmail = Nothing Then
            strcrmemail = "NULL"
        Else
            strcrmemail = "@CRMEMAIL"
        End If

            sql = ""
            sql = "UPDATE VENDEDOR SET CODUSUARIO = '" & CStr(codUsuario) & "', DESVENDEDOR = @DESVENDEDOR, CRMEMAIL = " & strcrmemail & ", FECGRA = @FECGRA, " & _
                  "USUARIO = " & usuarios & " ,PORCOMISION = @PORCOMISION,ESTADOVENDEDOR = " & estado & ", PERMITIRCAMBIO = " & permitirCambio & " WHERE CODVENDEDOR = '" & CStr(codVendedor) & "'"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@DESVENDEDOR", desVendedor)
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@PORCOMISION", porComision)
            If crmEmail <> Nothing Then cmd.Parameters.AddWithValue("@CRMEMAIL", crmEmail)
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Vendedor", numVendedor, desVendedor, 0, 1, 0, codUsuario, EmpCodigo, cmd)
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True

    End Function
#End Region

#Region "DsRecorrer"
    ''' <summary>
    ''' There is no Catch here, so an error from Fill propagates to the caller after the connection
    ''' is closed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter

        da = New SqlDataAdapter("SELECT CODVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & cod_empresa & "" & "", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        sql = ""
        ' Nullable columns fall back to 0 or ''. USUARIO is returned as that user's name within
        ' the same company, or '' when there is no match.
        sql = "SELECT V.CODUSUARIO, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, RTRIM(V.NUMVENDEDOR) AS NUMVENDEDOR,isnull(V.PORCOMISION,0) as PORCOMISION, ISNULL(V.ESTADOVENDEDOR,0)ESTADOVENDEDOR ,ISNULL(V.PERMITIRCAMBIO,0)PERMITIRCAMBIO, " & _
              "ISNULL((SELECT RTRIM(U.DESUSUARIO) FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO AND U.CODEMPRESA = " & cod_empresa & "), '') AS USUARIO , ISNULL(RTRIM(V.CRMEMAIL),'') AS CRMEMAIL " & _
              "FROM VENDEDOR V WHERE V.CODVENDEDOR = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & cod_empresa & ""
        da = New SqlDataAdapter
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
#End Region


End Class
