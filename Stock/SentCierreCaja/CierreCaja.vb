Imports System.Data.SqlClient

Namespace SentCierreCaja
''' <summary>
''' The closings of the cash registers. A register works by openings (APERTURACAJA): an opening is
''' active while its FECHACIERRE is empty, and closing it writes that date. The screens ask whether a
''' closing bars a movement's date before they record it.
''' </summary>
Public Class CierreCaja
    Private ser As New BD.ABD
    Private sql As String

    ''' <summary>
    ''' True when the register has a closing whose date stands to the given date as the operator
    ''' says: "=" a closing that day, "<=" one that day or later, "<" one after it. With an opening
    ''' other than 0 only that opening's closing counts.
    ''' </summary>
    Public Function VerificarCierre(ByVal numCaja As Long, ByVal codEmpresa As Long, ByVal fecha As String, ByVal operador As String, Optional ByVal codApertura As Long = 0) As Boolean
        sql = "SELECT COUNT(*) FROM APERTURACAJA WHERE NUMCAJA = @NUMCAJA AND CODEMPRESA = @EMPRESA AND FECHACIERRE IS NOT NULL " &
              "AND @FECHA " & Operador_SQL(operador) & " CAST(FECHACIERRE AS DATE)"
        If codApertura <> 0 Then sql &= " AND CODAPERTURA = @CODAPERTURA"
        Return Contar(sql, fecha, codEmpresa, numCaja, codApertura) > 0
    End Function

    ''' <summary>
    ''' The same test over every register of the company.
    ''' </summary>
    Public Function VerificarCierreFecha(ByVal codEmpresa As Long, ByVal fecha As String, ByVal operador As String) As Boolean
        sql = "SELECT COUNT(*) FROM APERTURACAJA WHERE CODEMPRESA = @EMPRESA AND FECHACIERRE IS NOT NULL " &
              "AND @FECHA " & Operador_SQL(operador) & " CAST(FECHACIERRE AS DATE)"
        Return Contar(sql, fecha, codEmpresa, 0, 0) > 0
    End Function

    ''' <summary>
    ''' The same test for one register, given first.
    ''' </summary>
    Public Function VerificarCierreFecha(ByVal numCaja As Long, ByVal codEmpresa As Long, ByVal fecha As String, ByVal operador As String) As Boolean
        Return VerificarCierre(numCaja, codEmpresa, fecha, operador)
    End Function

    ''' <summary>
    ''' The openings of the branch that are not closed yet, with their register and collector:
    ''' CODAPERTURA, NUMCAJA, NUMEROCAJA, CODCOBRADOR, DESCOBRADOR and FECHAAPERTURA.
    ''' </summary>
    Public Function GetAperturasActivas(ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataTable
        Dim dt As New DataTable
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter("SELECT A.CODAPERTURA, A.NUMCAJA, RTRIM(C.NUMEROCAJA) AS NUMEROCAJA, A.CODCOBRADOR, " &
                                         "ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, A.FECHAAPERTURA FROM APERTURACAJA A " &
                                         "INNER JOIN CAJA C ON C.NUMCAJA = A.NUMCAJA LEFT OUTER JOIN COBRADOR CO ON CO.CODCOBRADOR = A.CODCOBRADOR " &
                                         "WHERE A.CODEMPRESA = @EMPRESA AND A.CODSUCURSAL = @SUCURSAL AND A.FECHACIERRE IS NULL ORDER BY A.CODAPERTURA", cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The operator goes into the text of the query, so only the comparisons are let through.
    ''' </summary>
    Private Shared Function Operador_SQL(ByVal operador As String) As String
        Select Case Trim(operador)
            Case "=", "<", "<=", ">", ">="
                Return Trim(operador)
            Case Else
                Throw New ArgumentException("Operador no válido: " & operador)
        End Select
    End Function

    Private Function Contar(ByVal consulta As String, ByVal fecha As String, ByVal codEmpresa As Long, ByVal numCaja As Long, ByVal codApertura As Long) As Integer
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@FECHA", CDate(fecha).Date)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@NUMCAJA", numCaja)
            cmd.Parameters.AddWithValue("@CODAPERTURA", codApertura)
            Return CInt(cmd.ExecuteScalar())
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
