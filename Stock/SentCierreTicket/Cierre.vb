Imports System.Data.SqlClient

Namespace SentCierreTicket
''' <summary>
''' The daily closing of a register's tickets: the day's sales of the register that no closing
''' holds yet go into one closing ticket (CIERRETICKET, its sales in VENTASCIERRE), numbered from the
''' machine's range of the chosen voucher type (DETPC.ULTIMO).
''' </summary>
Public Class Cierre
    Private ser As New BD.ABD
    Private sql As String

    ''' <summary>
    ''' condicion is the caller's filter on the sale (V) and its cash income (CI). Returns the
    ''' closing's code, -1 when there is no sale to close and -2 when the closing failed.
    ''' </summary>
    Public Function Cerrar(ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal condicion As String, ByVal codComprobante As Long, ByVal ipMaquina As String, ByVal codEmpresa As Long, ByVal fecha As String, ByVal numero As String, ByVal numCaja As Long) As Long
        Dim ventas As New DataTable
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = Nothing
        Try
            sql = "SELECT DISTINCT V.CODVENTA, ISNULL(V.TOTALVENTA, 0) AS TOTALVENTA FROM VENTAS V " &
                  "INNER JOIN CAJAFACTURASCOBRADAS CF ON CF.CODVENTA = V.CODVENTA INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO " &
                  "WHERE V.CODEMPRESA = @EMPRESA AND V.ESTADO <> 5 AND CAST(V.FECHAVENTA AS DATE) = @FECHA " & condicion
            Dim da As New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@FECHA", CDate(fecha).Date)
            da.Fill(ventas)
            If ventas.Rows.Count = 0 Then Return -1

            Dim codigo As Long = New Funcion.Funcion().MaximoMas1("CODIGO", "CIERRETICKET", cnn)
            Dim total As Decimal = 0
            For Each fila As DataRow In ventas.Rows
                total += CDec(fila("TOTALVENTA"))
            Next
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreTicket")
            Dim cmd As New SqlCommand("INSERT INTO CIERRETICKET(CODIGO, FECHAPROCESO, CODSUCURSAL, NUMCAJA, CODCOMPROBANTE, NROTICKET, CANTIDAD, TOTAL, IP, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                      "VALUES(@CODIGO, @FECHA, @SUCURSAL, @NUMCAJA, @COMPROBANTE, @NROTICKET, @CANTIDAD, @TOTAL, @IP, @USUARIO, @EMPRESA, GETDATE())", cnn, myTrans)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@FECHA", CDate(fecha).Date)
            cmd.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            cmd.Parameters.AddWithValue("@NUMCAJA", numCaja)
            cmd.Parameters.AddWithValue("@COMPROBANTE", codComprobante)
            cmd.Parameters.AddWithValue("@NROTICKET", If(numero, ""))
            cmd.Parameters.AddWithValue("@CANTIDAD", ventas.Rows.Count)
            cmd.Parameters.AddWithValue("@TOTAL", total)
            cmd.Parameters.AddWithValue("@IP", If(ipMaquina, ""))
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.ExecuteNonQuery()

            cmd.CommandText = "INSERT INTO VENTASCIERRE(CODCIERRE, CODVENTA) VALUES(@CODIGO, @CODVENTA)"
            cmd.Parameters.Add("@CODVENTA", SqlDbType.Decimal)
            For Each fila As DataRow In ventas.Rows
                cmd.Parameters("@CODVENTA").Value = fila("CODVENTA")
                cmd.ExecuteNonQuery()
            Next

            ' The ticket's number is the next of the machine's range, which moves on to it.
            If IsNumeric(numero) Then
                cmd.CommandText = "UPDATE DETPC SET ULTIMO = @NROTICKET WHERE IP = @IP AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE AND CODEMPRESA = @EMPRESA"
                cmd.Parameters("@NROTICKET").Value = CLng(numero)
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            If myTrans IsNot Nothing Then
                Try
                    myTrans.Rollback("CierreTicket")
                Catch
                End Try
            End If
            Return -2
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
