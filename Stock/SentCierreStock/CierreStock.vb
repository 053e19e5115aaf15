Imports System.Data.SqlClient

Namespace SentCierreStock
''' <summary>
''' The yearly closings of the stock (STOCKCIERRE): once a period is closed, the screens refuse
''' movements dated inside it. A closing is numbered by its year.
''' </summary>
Public Class CierreStock
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Closes the period. Returns the closing's code, 0 when the company already closed that year
    ''' and -1 on an error. The production products (chick and chicken) are the company's settings,
    ''' passed by the screen; the closing itself only records the period.
    ''' </summary>
    Public Function Insertar(ByVal numCierre As String, ByVal fechaInicio As String, ByVal fechaFin As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codPollito As Long, ByVal codPollo As Long) As Long
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = Nothing
        Try
            Dim cmd As New SqlCommand("SELECT COUNT(*) FROM STOCKCIERRE WHERE NUMCIERRE = @NUMCIERRE AND CODEMPRESA = @EMPRESA", cnn)
            cmd.Parameters.AddWithValue("@NUMCIERRE", Val(numCierre))
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            If CInt(cmd.ExecuteScalar()) > 0 Then Return 0

            Dim codigo As Long = New Funcion.Funcion().MaximoMas1("CODCIERRE", "STOCKCIERRE", cnn)
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreStock")
            cmd.Transaction = myTrans
            cmd.CommandText = "INSERT INTO STOCKCIERRE(CODCIERRE, NUMCIERRE, FECHAINICIOCIERRE, FECHAFINCIERRE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                              "VALUES(@CODCIERRE, @NUMCIERRE, @INICIO, @FIN, @USUARIO, @EMPRESA, GETDATE())"
            cmd.Parameters.AddWithValue("@CODCIERRE", codigo)
            cmd.Parameters.AddWithValue("@INICIO", CDate(fechaInicio).Date)
            cmd.Parameters.AddWithValue("@FIN", CDate(fechaFin).Date)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Cierre de Stock", numCierre, fechaInicio & " - " & fechaFin, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            Deshacer(myTrans)
            Return -1
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Reopens the period: its closing is removed. Returns 1, or -1 on an error.
    ''' </summary>
    Public Function revertir(ByVal numCierre As String, ByVal periodo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codPollito As Long, ByVal codPollo As Long) As Long
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreStock")
        Try
            Dim cmd As New SqlCommand("DELETE FROM STOCKCIERRE WHERE NUMCIERRE = @NUMCIERRE AND CODEMPRESA = @EMPRESA", cnn, myTrans)
            cmd.Parameters.AddWithValue("@NUMCIERRE", Val(numCierre))
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Cierre de Stock", numCierre, periodo, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return 1
        Catch ex As Exception
            Deshacer(myTrans)
            Return -1
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Shared Sub Deshacer(ByVal myTrans As SqlTransaction)
        If myTrans Is Nothing Then Return
        Try
            myTrans.Rollback("CierreStock")
        Catch
        End Try
    End Sub
End Class
End Namespace
