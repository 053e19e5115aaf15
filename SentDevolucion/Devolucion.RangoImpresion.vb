Imports System.Data.SqlClient

Partial Public Class Devolucion

    ''' <summary>
    ''' The electronic credit notes of a voucher type, branch and date range (and number range, when the
    ''' first number is given) that have been sent (a DEVOLUCIONDE row), for the range printing screen
    ''' (RangoImpresionFacturas2), as its sales are listed (DsRecorrerFacturasCobradas_CNN2): code and
    ''' whether the voucher type is electronic.
    ''' </summary>
    Public Function DsRecorrerNCCobradas_CNN2(ByVal codcomprobante As Long, ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long,
                                              ByVal numdevolucion1 As String, ByVal numdevolucion2 As String) As SqlDataReader
        Return Lector("SELECT D.CODDEVOLUCION, ISNULL(TC.ELECTRONICO, 0) AS ELECTRONICO FROM DEVOLUCION D LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                      "WHERE D.CODSUCURSAL = @SUCURSAL AND D.CODCOMPROBANTE = @COMPROBANTE AND D.FECHADEVOLUCION >= @INICIO AND D.FECHADEVOLUCION <= @FIN " &
                      "AND (@NUMERO1 = '' OR (D.NUMDEVOLUCION >= @NUMERO1 AND D.NUMDEVOLUCION <= @NUMERO2)) " &
                      "AND EXISTS (SELECT 1 FROM DEVOLUCIONDE WHERE CODDEVOLUCION = D.CODDEVOLUCION) ORDER BY D.NUMDEVOLUCION",
                      "@SUCURSAL", codsucursal, "@COMPROBANTE", codcomprobante, "@INICIO", If(fechainicio, ""), "@FIN", If(fechafin, ""),
                      "@NUMERO1", If(numdevolucion1, ""), "@NUMERO2", If(numdevolucion2, ""))
    End Function

End Class
