Imports System.Data.SqlClient
Imports System.Globalization

Namespace SentFeriados
''' <summary>
''' The card payment tables: the POS terminals of each branch (POS), with their network (CODRED 1
''' Dinelco, 2 Infonet, 3 Upay) and the codes and address the network's service knows them by, and
''' the card processors (PROCESADORATARJETA) with their commission, VAT and retention. The lists
''' give each row's key as CODIGO.
''' </summary>
Public Class Feriados
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria

    Public Function DsRecorrerCodigoPOS(ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT CODPOS AS CODIGO FROM POS WHERE CODEMPRESA = @VALOR ORDER BY CODPOS", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcionPOS(ByVal codigo As Long) As DataTable
        Return Leer("SELECT P.CODPOS AS CODIGO, RTRIM(P.NUMPOS) AS NUMPOS, RTRIM(P.DESPOS) AS DESPOS, ISNULL(P.CODRED, 0) AS CODRED, P.CODSUCURSAL, " &
                    "ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, ISNULL(RTRIM(P.COMMERCECODE), '') AS COMMERCECODE, " &
                    "ISNULL(RTRIM(P.LOCALCODE), '') AS LOCALCODE, ISNULL(RTRIM(P.URL_TRANSACCION), '') AS URL_TRANSACCION, ISNULL(RTRIM(P.TERMINALID_DINELCO), '') AS TERMINALID_DINELCO " &
                    "FROM POS P LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL WHERE P.CODPOS = @VALOR", codigo)
    End Function

    Public Function InsertarPOS(ByVal numPos As String, ByVal desPos As String, ByVal codRed As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Object, ByVal commerceCode As String, ByVal localCode As String, ByVal urlTransaccion As String, ByVal terminalId As String) As Boolean
        Return Grabar("DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPOS), 0) + 1 FROM POS) " &
                      "INSERT INTO POS(CODPOS, NUMPOS, DESPOS, CODRED, CODSUCURSAL, COMMERCECODE, LOCALCODE, URL_TRANSACCION, TERMINALID_DINELCO, CODUSUARIO, CODEMPRESA, FECGRA) " &
                      "VALUES(@CODIGO, @NUMERO, @DESCRIPCION, @RED, @SUCURSAL, @COMMERCE, @LOCAL, @URL, @TERMINAL, @USUARIO, @EMPRESA, GETDATE())",
                      "POS", numPos, desPos, codUsuario, codEmpresa, 1, 0, 0, "@RED", codRed, "@SUCURSAL", Codigo(codSucursal), "@COMMERCE", If(commerceCode, ""),
                      "@LOCAL", If(localCode, ""), "@URL", If(urlTransaccion, ""), "@TERMINAL", If(terminalId, ""))
    End Function

    Public Function ModificarPOS(ByVal codigoPos As Long, ByVal numPos As String, ByVal desPos As String, ByVal codRed As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Object, ByVal commerceCode As String, ByVal localCode As String, ByVal urlTransaccion As String, ByVal terminalId As String) As Boolean
        Return Grabar("UPDATE POS SET NUMPOS = @NUMERO, DESPOS = @DESCRIPCION, CODRED = @RED, CODSUCURSAL = @SUCURSAL, COMMERCECODE = @COMMERCE, LOCALCODE = @LOCAL, " &
                      "URL_TRANSACCION = @URL, TERMINALID_DINELCO = @TERMINAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPOS = @CODIGO",
                      "POS", numPos, desPos, codUsuario, codEmpresa, 0, 1, 0, "@CODIGO", codigoPos, "@RED", codRed, "@SUCURSAL", Codigo(codSucursal), "@COMMERCE", If(commerceCode, ""),
                      "@LOCAL", If(localCode, ""), "@URL", If(urlTransaccion, ""), "@TERMINAL", If(terminalId, ""))
    End Function

    Public Function EliminarPOS(ByVal codigoPos As Long, ByVal numPos As String, ByVal desPos As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("DELETE FROM POS WHERE CODPOS = @CODIGO", "POS", numPos, desPos, codUsuario, codEmpresa, 0, 0, 1, "@CODIGO", codigoPos)
    End Function

    Public Function DsRecorrerCodigoProcesadoraTarjeta(ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT CODPROCESADORA AS CODIGO FROM PROCESADORATARJETA WHERE CODEMPRESA = @VALOR ORDER BY CODPROCESADORA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcionProcesadoraTarjeta(ByVal codigo As Long) As DataTable
        Return Leer("SELECT CODPROCESADORA AS CODIGO, RTRIM(NUMPROCESADORA) AS NUMPROCESADORA, RTRIM(DESPROCESADORA) AS DESPROCESADORA, ISNULL(RTRIM(OBSERVACION), '') AS OBSERVACION, " &
                    "ISNULL(COMISION, 0) AS COMISION, CODIVA, CODTIPORETEN FROM PROCESADORATARJETA WHERE CODPROCESADORA = @VALOR", codigo)
    End Function

    ''' <summary>
    ''' The commission is the screen's base value; the VAT and retention are their keys, empty for
    ''' none.
    ''' </summary>
    Public Function InsertarProcesadoraTarjeta(ByVal numProcesadora As String, ByVal desProcesadora As String, ByVal comision As String, ByVal codIva As Object, ByVal codRetencion As Object, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPROCESADORA), 0) + 1 FROM PROCESADORATARJETA) " &
                      "INSERT INTO PROCESADORATARJETA(CODPROCESADORA, NUMPROCESADORA, DESPROCESADORA, COMISION, CODIVA, CODTIPORETEN, OBSERVACION, CODUSUARIO, CODEMPRESA, FECGRA) " &
                      "VALUES(@CODIGO, @NUMERO, @DESCRIPCION, @COMISION, @IVA, @RETENCION, @OBSERVACION, @USUARIO, @EMPRESA, GETDATE())",
                      "Procesadora de Tarjeta", numProcesadora, desProcesadora, codUsuario, codEmpresa, 1, 0, 0, "@COMISION", Importe(comision), "@IVA", Codigo(codIva),
                      "@RETENCION", Codigo(codRetencion), "@OBSERVACION", If(observacion, ""))
    End Function

    Public Function ModificarProcesadoraTarjeta(ByVal codigoProcesadora As Long, ByVal numProcesadora As String, ByVal desProcesadora As String, ByVal comision As String, ByVal codIva As Object, ByVal codRetencion As Object, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("UPDATE PROCESADORATARJETA SET NUMPROCESADORA = @NUMERO, DESPROCESADORA = @DESCRIPCION, COMISION = @COMISION, CODIVA = @IVA, CODTIPORETEN = @RETENCION, " &
                      "OBSERVACION = @OBSERVACION, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPROCESADORA = @CODIGO",
                      "Procesadora de Tarjeta", numProcesadora, desProcesadora, codUsuario, codEmpresa, 0, 1, 0, "@CODIGO", codigoProcesadora, "@COMISION", Importe(comision),
                      "@IVA", Codigo(codIva), "@RETENCION", Codigo(codRetencion), "@OBSERVACION", If(observacion, ""))
    End Function

    Public Function EliminarProcesadoraTarjeta(ByVal codigoProcesadora As Long, ByVal numProcesadora As String, ByVal desProcesadora As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("DELETE FROM PROCESADORATARJETA WHERE CODPROCESADORA = @CODIGO", "Procesadora de Tarjeta", numProcesadora, desProcesadora, codUsuario, codEmpresa, 0, 0, 1, "@CODIGO", codigoProcesadora)
    End Function

    Private Shared Function Codigo(ByVal valor As Object) As Object
        If Val(valor) = 0 Then Return DBNull.Value
        Return CLng(Val(valor))
    End Function

    Private Shared Function Importe(ByVal valor As String) As Decimal
        Dim numero As Decimal
        Decimal.TryParse(valor, NumberStyles.Number, CultureInfo.InvariantCulture, numero)
        Return numero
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

    ''' <summary>
    ''' The change and its audit row commit together; valores holds further parameters as name,
    ''' value pairs.
    ''' </summary>
    Private Function Grabar(ByVal consulta As String, ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal ParamArray valores() As Object) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Feriados")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            cmd.Parameters.AddWithValue("@NUMERO", If(numero, ""))
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            For i As Integer = 0 To valores.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla(tabla, numero, descripcion, insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Feriados")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
