' Lists cheques issued on cheque-type payments for one company that have no accounting entry yet
' and no debit recorded for the same bank and cheque number. The caller's DataTable is filled with
' each cheque number and a receipt description.
Imports System.Data.SqlClient
Imports Funcion
Imports SentLibroCompra
Imports SentLibroVentas
Imports SentParametros

Partial Public Class IntegracionContable
#Region "Miembros"
#End Region

#Region "Verificaciones"
    ''' <summary>
    ''' Works through the class-level fields ser, cnn, sql and da rather than locals.
    ''' </summary>
    Public Sub VerificaCargaDebitos(ByVal codEmpresa As Long, ByVal condiciones As String, ByVal dt As DataTable)
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' condiciones is spliced in raw, so it must be empty or start with AND and end with a
        ' space so it does not merge with the following AND.
        sql = "SELECT CH.NUMEROCHEQUE AS NUMERO, 'RECIBO Nº:' + P.NUMCOMPROBANTE AS DESCRIPCION " & _
                "FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, CHEQUEEMITIDO CH, SUCURSAL SU  " & _
                "WHERE P.CODTIPOPAGO = TP.CODTIPOPAGO AND P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                " AND P.CODSUCURSAL = SU.CODSUCURSAL AND P.CODEMPRESA = " & codEmpresa & _
                " AND TP.NUMTIPOPAGO = 'CHE' AND (SELECT COUNT(M.CODPAGANZAS) " & _
                "FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0  " & condiciones & _
                "AND P.CODPAGANZAS =  CH.CODPAGANZAS AND (SELECT COUNT(D.CODDEBITO) " & _
                "FROM DEBITOS D WHERE D.CODBANCO = CH.CODBANCO AND CH.NUMEROCHEQUE = D.NUMBOLETA) = 0 "
        Try
            da = New SqlDataAdapter(sql, cnn)
            ' Fill adds the result rows to the caller's table.
            da.Fill(dt)
        Catch ex As Exception

        Finally
            ' The connection goes back to ser.Cerrar whether or not the query succeeded.
            ser.Cerrar(cnn)
        End Try
    End Sub
#End Region
End Class
