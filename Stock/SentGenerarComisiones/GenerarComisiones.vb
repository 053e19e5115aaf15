Imports System.Data.SqlClient

Namespace SentGenerarComisiones
''' <summary>
''' The sellers' commission runs. A run (PROCESOCOMISION) takes the sales of a date range that no
''' run holds yet; each seller's percentage is the step of his scale (COMISIONVENDEDOR, from
''' IMPORTEDESDE to IMPORTEHASTA) that his total of the range falls in, and each of his sales gets
''' that percentage of its total (PROCESOCOMISIONDETALLE, one row a sale).
''' </summary>
Public Class GenerarComisiones
    Private ser As New BD.ABD

    ''' <summary>
    ''' The runs, latest first; the first column is the run's number.
    ''' </summary>
    Public Function obtenerProcesos() As DataTable
        Dim dt As New DataTable
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter("SELECT IDPROCESOCOMISION, CONVERT(VARCHAR(10), DESDEFECHA, 103) AS DESDEFECHA, CONVERT(VARCHAR(10), HASTAFECHA, 103) AS HASTAFECHA, " &
                                         "CANTIDADVENTAS, TOTALCOMISION, FECHAPROCESO FROM PROCESOCOMISION ORDER BY IDPROCESOCOMISION DESC", cnn)
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Runs the range: cantidadVentas gets the number of sales taken, 0 when there were none (and
    ''' then no run is recorded). Fails on an error, recording nothing.
    ''' </summary>
    Public Sub generarComisiones(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codUsuario As Long, ByRef cantidadVentas As Integer)
        cantidadVentas = 0
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisiones")
        Try
            Dim cmd As New SqlCommand("DECLARE @ID AS NUMERIC(18) SET @ID = (SELECT ISNULL(MAX(IDPROCESOCOMISION), 0) + 1 FROM PROCESOCOMISION) " &
                                      "INSERT INTO PROCESOCOMISIONDETALLE(IDPROCESOCOMISION, CODVENTA, CODVENDEDOR, FECHAVENTA, TOTALVENTA, PORCENCOMI, IMPORTECOMISION) " &
                                      "SELECT @ID, V.CODVENTA, V.CODVENDEDOR, V.FECHAVENTA, ISNULL(V.TOTALVENTA, 0), ISNULL(CV.PORCENCOMI, 0), " &
                                      "ROUND(ISNULL(V.TOTALVENTA, 0) * ISNULL(CV.PORCENCOMI, 0) / 100, 2) FROM VENTAS V " &
                                      "INNER JOIN (SELECT CODVENDEDOR, SUM(ISNULL(TOTALVENTA, 0)) AS TOTAL FROM VENTAS WHERE ESTADO <> 5 AND CAST(FECHAVENTA AS DATE) BETWEEN @DESDE AND @HASTA " &
                                      "AND CODVENTA NOT IN (SELECT CODVENTA FROM PROCESOCOMISIONDETALLE) GROUP BY CODVENDEDOR) T ON T.CODVENDEDOR = V.CODVENDEDOR " &
                                      "LEFT OUTER JOIN COMISIONVENDEDOR CV ON CV.CODVENDEDOR = V.CODVENDEDOR AND T.TOTAL BETWEEN CV.IMPORTEDESDE AND CV.IMPORTEHASTA " &
                                      "WHERE V.ESTADO <> 5 AND CAST(V.FECHAVENTA AS DATE) BETWEEN @DESDE AND @HASTA AND V.CODVENTA NOT IN (SELECT CODVENTA FROM PROCESOCOMISIONDETALLE) " &
                                      "INSERT INTO PROCESOCOMISION(IDPROCESOCOMISION, DESDEFECHA, HASTAFECHA, CANTIDADVENTAS, TOTALCOMISION, CODUSUARIO, FECHAPROCESO) " &
                                      "SELECT @ID, @DESDE, @HASTA, COUNT(*), SUM(IMPORTECOMISION), @USUARIO, GETDATE() FROM PROCESOCOMISIONDETALLE WHERE IDPROCESOCOMISION = @ID HAVING COUNT(*) > 0 " &
                                      "SELECT ISNULL((SELECT CANTIDADVENTAS FROM PROCESOCOMISION WHERE IDPROCESOCOMISION = @ID), 0)", cnn, myTrans)
            cmd.Parameters.AddWithValue("@DESDE", CDate(fechaDesde).Date)
            cmd.Parameters.AddWithValue("@HASTA", CDate(fechaHasta).Date)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cantidadVentas = CInt(cmd.ExecuteScalar())
            myTrans.Commit()
        Catch
            cantidadVentas = 0
            Try
                myTrans.Rollback("Comisiones")
            Catch
            End Try
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the run with its sales, which a later run may take again; returns the number of
    ''' sales it held.
    ''' </summary>
    Public Function eliminarproceso(ByVal idProceso As Long) As Integer
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisiones")
        Try
            Dim cmd As New SqlCommand("DELETE FROM PROCESOCOMISIONDETALLE WHERE IDPROCESOCOMISION = @ID", cnn, myTrans)
            cmd.Parameters.AddWithValue("@ID", idProceso)
            Dim filas As Integer = cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM PROCESOCOMISION WHERE IDPROCESOCOMISION = @ID"
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return filas
        Catch
            Try
                myTrans.Rollback("Comisiones")
            Catch
            End Try
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
