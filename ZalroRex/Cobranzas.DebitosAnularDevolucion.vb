' Fetches the installments of one sale that a given collection affected, for cancelling a refund,
' and returns them as an open reader. The method stores its connection, SQL text, command and
' reader in the class-level fields cnn, sql, cmd and dr, so each call reassigns them. The caller
' must finish reading before making another call on the same instance.
Imports System.Data.SqlClient
Partial Public Class Cobranzas
#Region "DEVOLUCIONES"

    ''' <summary>
    ''' Returns one row per FACTURAAFECTADA match for the sale, installment and collection, so an
    ''' installment linked twice to the collection appears twice. Every row carries DEBITO = 'D'.
    ''' </summary>
    Public Function Debitos_AnularDevolucion(ByVal codventa As Long, ByVal CodEmpresa As Long, ByVal CodCobranza As Long) As SqlDataReader

        cnn = New SqlConnection
        ' The connection returned by ser.Abrir is the one the command and reader use.
        cnn = ser.Abrir
        sql = ""
        ' SALDOMONEDAPRINCIPAL multiplies the balance by COTIZACION1, so a balance of 100 at 3.5
        ' gives 350, and a NULL factor gives 0. The currency and voucher lookups return '' when no
        ' matching row exists for the company. Rows are sorted by due date.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODVENTA  NUMERIC(18), @CODCOBRANZA NUMERIC(18) " & _
                "SET @EMPRE = @P_EMPRE " & _
                "SET @CODVENTA = @P_CODVENTA " & _
                "SET @CODCOBRANZA = @P_CODCOBRANZA " & _
                "SELECT 'D' as DEBITO, " & _
                        "FC.CODVENTA, " & _
                        "FC.IMPORTECUOTA, " & _
                        "FC.SALDOCUOTA, " & _
                        "V.CODMONEDA, " & _
                        "V.COTIZACION1, " & _
                        "V.COTIZACION2, " & _
                        "V.CODCLIENTE, " & _
                        "V.FECHAVENTA, " & _
                        "FC.FECHAVCTO, " & _
                        "CONVERT(DATETIME, FC.FECHAVCTO, 103) AS FECHA, " & _
                        "FC.CODNUMEROCUOTA, " & _
                        "V.NUMVENTA, " & _
                        "V.CODCOMPROBANTE," & _
                        "CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAEMISION, " & _
                        "CONVERT(VARCHAR(10),FC.FECHAVCTO,103) AS FECHAVENCIMIENTO, " & _
                        "ISNULL(FC.SALDOCUOTA*V.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL, " & _
                        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
                        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
                        "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
                        "ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE " & _
                "FROM FACTURACOBRAR FC, " & _
                        "VENTAS V, " & _
                        "FACTURAAFECTADA FA " & _
                "WHERE FC.CODVENTA = V.CODVENTA AND " & _
                "      FA.CODVENTA = V.CODVENTA AND " & _
                "      FA.CODNUMEROCUOTA = FC.CODNUMEROCUOTA AND " & _
                "      FA.CODCOBRANZA = @CODCOBRANZA AND " & _
                "      FC.CODVENTA = @CODVENTA AND " & _
                "      V.CODEMPRESA = @EMPRE " & _
                "ORDER BY FECHA"


        cmd = New SqlCommand(sql, cnn) 'Definimos las propiedades del comado SqlCommand 
        ' AddWithValue sends each Long as bigint, and the SQL assigns it to its NUMERIC variable.
        cmd.Parameters.AddWithValue("@P_EMPRE", CodEmpresa)
        cmd.Parameters.AddWithValue("@P_CODVENTA", codventa)
        cmd.Parameters.AddWithValue("@P_CODCOBRANZA", CodCobranza)
        ' With the default behaviour, closing the reader leaves cnn open.
        dr = cmd.ExecuteReader() 'Lanzamos una consulta del tipo SELECT 


        Return dr
    End Function
#End Region
#Region "Consultas adicionales"

#End Region
End Class
