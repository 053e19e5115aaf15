''' <summary>What the batch screen of electronic credit notes calls of the returns.</summary>
Partial Public Class Devolucion

    ''' <summary>
    ''' The company's returns of condicion (on D and the voucher type's NUMTIPOCOMPRO), the last first:
    ''' the batch of credit notes that the batch screen sends.
    ''' </summary>
    Public Function NotaCreditoElectronicasPorPeriodo(ByVal condicion As String, ByVal codigo_empresa As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT D.CODDEVOLUCION, RTRIM(D.NUMDEVOLUCION) AS NUMDEVOLUCION FROM DEVOLUCION D " &
                                        "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE D.CODEMPRESA = @EMPRESA " & condicion &
                                        " ORDER BY D.CODDEVOLUCION DESC", "@EMPRESA", codigo_empresa)
    End Function

End Class
